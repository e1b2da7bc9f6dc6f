<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDKSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDKSetup))
        Me.lstSelectors = New System.Windows.Forms.ListBox()
        Me.cmdNewSelector = New System.Windows.Forms.Button()
        Me.cmdDeleteSelector = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkSignOutgoing = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlSignControls = New System.Windows.Forms.Panel()
        Me.txtSelectorDomain = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdSetActive = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.txtGranularity = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.chkTestMode = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.numBodyLengthLimit = New System.Windows.Forms.NumericUpDown()
        Me.chkBodyLength = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optBodyRelaxed = New System.Windows.Forms.RadioButton()
        Me.optBodySimple = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optHeaderRelaxed = New System.Windows.Forms.RadioButton()
        Me.optHeaderSimple = New System.Windows.Forms.RadioButton()
        Me.chkUserIdentity = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lstEncryptAlgorithm = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkActiveSelector = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlSignControls.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.numBodyLengthLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstSelectors
        '
        Me.lstSelectors.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstSelectors.FormattingEnabled = True
        Me.lstSelectors.Location = New System.Drawing.Point(11, 201)
        Me.lstSelectors.Name = "lstSelectors"
        Me.lstSelectors.Size = New System.Drawing.Size(217, 160)
        Me.lstSelectors.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lstSelectors, "The list of selectors currently available")
        '
        'cmdNewSelector
        '
        Me.cmdNewSelector.Location = New System.Drawing.Point(11, 367)
        Me.cmdNewSelector.Name = "cmdNewSelector"
        Me.cmdNewSelector.Size = New System.Drawing.Size(64, 23)
        Me.cmdNewSelector.TabIndex = 2
        Me.cmdNewSelector.Text = "New..."
        Me.ToolTip1.SetToolTip(Me.cmdNewSelector, "Generate a new selector")
        Me.cmdNewSelector.UseVisualStyleBackColor = True
        '
        'cmdDeleteSelector
        '
        Me.cmdDeleteSelector.Location = New System.Drawing.Point(82, 367)
        Me.cmdDeleteSelector.Name = "cmdDeleteSelector"
        Me.cmdDeleteSelector.Size = New System.Drawing.Size(71, 23)
        Me.cmdDeleteSelector.TabIndex = 3
        Me.cmdDeleteSelector.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.cmdDeleteSelector, "Delete the currently selected selector")
        Me.cmdDeleteSelector.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 185)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Selectors:"
        '
        'chkSignOutgoing
        '
        Me.chkSignOutgoing.AutoSize = True
        Me.chkSignOutgoing.Location = New System.Drawing.Point(24, 14)
        Me.chkSignOutgoing.Name = "chkSignOutgoing"
        Me.chkSignOutgoing.Size = New System.Drawing.Size(141, 17)
        Me.chkSignOutgoing.TabIndex = 26
        Me.chkSignOutgoing.Text = "Sign outgoing messages"
        Me.ToolTip1.SetToolTip(Me.chkSignOutgoing, "If checked (and once configured below), this will add a DKIM header signature to " & _
                "all outgoing mail from this domain ")
        Me.chkSignOutgoing.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Canonicalization algorithm:"
        Me.ToolTip1.SetToolTip(Me.Label3, "This determines how strict verification is, and how closely the received message " & _
                "must resemble the sent one")
        '
        'pnlSignControls
        '
        Me.pnlSignControls.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSignControls.Controls.Add(Me.txtSelectorDomain)
        Me.pnlSignControls.Controls.Add(Me.Label5)
        Me.pnlSignControls.Controls.Add(Me.cmdSetActive)
        Me.pnlSignControls.Controls.Add(Me.GroupBox1)
        Me.pnlSignControls.Controls.Add(Me.Panel3)
        Me.pnlSignControls.Controls.Add(Me.Panel2)
        Me.pnlSignControls.Controls.Add(Me.Panel1)
        Me.pnlSignControls.Controls.Add(Me.chkUserIdentity)
        Me.pnlSignControls.Controls.Add(Me.Label9)
        Me.pnlSignControls.Controls.Add(Me.lstEncryptAlgorithm)
        Me.pnlSignControls.Controls.Add(Me.Label8)
        Me.pnlSignControls.Controls.Add(Me.Label1)
        Me.pnlSignControls.Controls.Add(Me.chkActiveSelector)
        Me.pnlSignControls.Controls.Add(Me.Label6)
        Me.pnlSignControls.Controls.Add(Me.txtOutput)
        Me.pnlSignControls.Controls.Add(Me.Label3)
        Me.pnlSignControls.Controls.Add(Me.Label2)
        Me.pnlSignControls.Controls.Add(Me.cmdDeleteSelector)
        Me.pnlSignControls.Controls.Add(Me.cmdNewSelector)
        Me.pnlSignControls.Controls.Add(Me.lstSelectors)
        Me.pnlSignControls.Location = New System.Drawing.Point(12, 21)
        Me.pnlSignControls.Name = "pnlSignControls"
        Me.pnlSignControls.Size = New System.Drawing.Size(456, 592)
        Me.pnlSignControls.TabIndex = 43
        '
        'txtSelectorDomain
        '
        Me.txtSelectorDomain.Location = New System.Drawing.Point(11, 422)
        Me.txtSelectorDomain.Multiline = True
        Me.txtSelectorDomain.Name = "txtSelectorDomain"
        Me.txtSelectorDomain.ReadOnly = True
        Me.txtSelectorDomain.Size = New System.Drawing.Size(424, 21)
        Me.txtSelectorDomain.TabIndex = 62
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 403)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(424, 19)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "The following DNS TXT record needs to be created for this selector:"
        '
        'cmdSetActive
        '
        Me.cmdSetActive.Location = New System.Drawing.Point(159, 367)
        Me.cmdSetActive.Name = "cmdSetActive"
        Me.cmdSetActive.Size = New System.Drawing.Size(71, 23)
        Me.cmdSetActive.TabIndex = 60
        Me.cmdSetActive.Text = "Set Active"
        Me.ToolTip1.SetToolTip(Me.cmdSetActive, "Delete the currently selected selector")
        Me.cmdSetActive.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdUpdate)
        Me.GroupBox1.Controls.Add(Me.txtGranularity)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtNotes)
        Me.GroupBox1.Controls.Add(Me.chkTestMode)
        Me.GroupBox1.Location = New System.Drawing.Point(241, 194)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(188, 167)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selector Properties"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(100, 136)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(75, 23)
        Me.cmdUpdate.TabIndex = 48
        Me.cmdUpdate.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdUpdate, "Click here to save the settings for the currently selected selector")
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'txtGranularity
        '
        Me.txtGranularity.Location = New System.Drawing.Point(17, 71)
        Me.txtGranularity.Name = "txtGranularity"
        Me.txtGranularity.Size = New System.Drawing.Size(158, 20)
        Me.txtGranularity.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.txtGranularity, "Limit the use of this selector to a specific user by typing their identity here")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Granularity:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Notes:"
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(18, 110)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(157, 20)
        Me.txtNotes.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.txtNotes, "Optional notes - these have no programmatic effect")
        '
        'chkTestMode
        '
        Me.chkTestMode.AutoSize = True
        Me.chkTestMode.Location = New System.Drawing.Point(17, 27)
        Me.chkTestMode.Name = "chkTestMode"
        Me.chkTestMode.Size = New System.Drawing.Size(76, 17)
        Me.chkTestMode.TabIndex = 43
        Me.chkTestMode.Text = "Test mode"
        Me.ToolTip1.SetToolTip(Me.chkTestMode, "Checking this will tell anybody verifying against this selector to ignore the resu" & _
                "lts of verification")
        Me.chkTestMode.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.numBodyLengthLimit)
        Me.Panel3.Controls.Add(Me.chkBodyLength)
        Me.Panel3.Location = New System.Drawing.Point(11, 123)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(254, 26)
        Me.Panel3.TabIndex = 58
        '
        'numBodyLengthLimit
        '
        Me.numBodyLengthLimit.Location = New System.Drawing.Point(166, 3)
        Me.numBodyLengthLimit.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.numBodyLengthLimit.Name = "numBodyLengthLimit"
        Me.numBodyLengthLimit.Size = New System.Drawing.Size(68, 20)
        Me.numBodyLengthLimit.TabIndex = 59
        '
        'chkBodyLength
        '
        Me.chkBodyLength.AutoSize = True
        Me.chkBodyLength.Location = New System.Drawing.Point(3, 4)
        Me.chkBodyLength.Name = "chkBodyLength"
        Me.chkBodyLength.Size = New System.Drawing.Size(164, 17)
        Me.chkBodyLength.TabIndex = 58
        Me.chkBodyLength.Text = "Impose body hash length limit"
        Me.ToolTip1.SetToolTip(Me.chkBodyLength, "If checked, this will only hash the specified number of bytes of the message body" & _
                ", meaning verification will ignore anything beyond this limit")
        Me.chkBodyLength.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.optBodyRelaxed)
        Me.Panel2.Controls.Add(Me.optBodySimple)
        Me.Panel2.Location = New System.Drawing.Point(105, 87)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(133, 21)
        Me.Panel2.TabIndex = 56
        '
        'optBodyRelaxed
        '
        Me.optBodyRelaxed.AutoSize = True
        Me.optBodyRelaxed.Checked = True
        Me.optBodyRelaxed.Location = New System.Drawing.Point(64, 3)
        Me.optBodyRelaxed.Name = "optBodyRelaxed"
        Me.optBodyRelaxed.Size = New System.Drawing.Size(59, 17)
        Me.optBodyRelaxed.TabIndex = 49
        Me.optBodyRelaxed.TabStop = True
        Me.optBodyRelaxed.Text = "relaxed"
        Me.ToolTip1.SetToolTip(Me.optBodyRelaxed, "Relaxed means that whitespace between lines and similarly benign additions to the" & _
                " message will be tolerated")
        Me.optBodyRelaxed.UseVisualStyleBackColor = True
        '
        'optBodySimple
        '
        Me.optBodySimple.AutoSize = True
        Me.optBodySimple.Location = New System.Drawing.Point(4, 3)
        Me.optBodySimple.Name = "optBodySimple"
        Me.optBodySimple.Size = New System.Drawing.Size(54, 17)
        Me.optBodySimple.TabIndex = 48
        Me.optBodySimple.Text = "simple"
        Me.ToolTip1.SetToolTip(Me.optBodySimple, "Simple means no processing - the message received must exactly match the message " & _
                "sent to pass verification")
        Me.optBodySimple.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optHeaderRelaxed)
        Me.Panel1.Controls.Add(Me.optHeaderSimple)
        Me.Panel1.Location = New System.Drawing.Point(106, 69)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(132, 21)
        Me.Panel1.TabIndex = 55
        '
        'optHeaderRelaxed
        '
        Me.optHeaderRelaxed.AutoSize = True
        Me.optHeaderRelaxed.Checked = True
        Me.optHeaderRelaxed.Location = New System.Drawing.Point(63, 3)
        Me.optHeaderRelaxed.Name = "optHeaderRelaxed"
        Me.optHeaderRelaxed.Size = New System.Drawing.Size(59, 17)
        Me.optHeaderRelaxed.TabIndex = 26
        Me.optHeaderRelaxed.TabStop = True
        Me.optHeaderRelaxed.Text = "relaxed"
        Me.ToolTip1.SetToolTip(Me.optHeaderRelaxed, "Relaxed means that whitespace between lines and similarly benign additions to the" & _
                " message will be tolerated")
        Me.optHeaderRelaxed.UseVisualStyleBackColor = True
        '
        'optHeaderSimple
        '
        Me.optHeaderSimple.AutoSize = True
        Me.optHeaderSimple.Location = New System.Drawing.Point(3, 3)
        Me.optHeaderSimple.Name = "optHeaderSimple"
        Me.optHeaderSimple.Size = New System.Drawing.Size(54, 17)
        Me.optHeaderSimple.TabIndex = 25
        Me.optHeaderSimple.Text = "simple"
        Me.ToolTip1.SetToolTip(Me.optHeaderSimple, "Simple means no processing - the message received must exactly match the message " & _
                "sent to pass verification")
        Me.optHeaderSimple.UseVisualStyleBackColor = True
        '
        'chkUserIdentity
        '
        Me.chkUserIdentity.AutoSize = True
        Me.chkUserIdentity.Location = New System.Drawing.Point(14, 155)
        Me.chkUserIdentity.Name = "chkUserIdentity"
        Me.chkUserIdentity.Size = New System.Drawing.Size(120, 17)
        Me.chkUserIdentity.TabIndex = 53
        Me.chkUserIdentity.Text = "Include user identity"
        Me.ToolTip1.SetToolTip(Me.chkUserIdentity, "If checked, this will include the sending user's identity in the DKIM header")
        Me.chkUserIdentity.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(236, 13)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Encryption algorithm (rsa-sha256 recommended):"
        '
        'lstEncryptAlgorithm
        '
        Me.lstEncryptAlgorithm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstEncryptAlgorithm.FormattingEnabled = True
        Me.lstEncryptAlgorithm.Items.AddRange(New Object() {"rsa-sha1", "rsa-sha256"})
        Me.lstEncryptAlgorithm.Location = New System.Drawing.Point(260, 17)
        Me.lstEncryptAlgorithm.Name = "lstEncryptAlgorithm"
        Me.lstEncryptAlgorithm.Size = New System.Drawing.Size(163, 21)
        Me.lstEncryptAlgorithm.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.lstEncryptAlgorithm, "This determines which algorithm will be used to encrypt the headers hash of the D" & _
                "KIM signature")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(71, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Body:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(55, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Headers:"
        '
        'chkActiveSelector
        '
        Me.chkActiveSelector.AutoSize = True
        Me.chkActiveSelector.Location = New System.Drawing.Point(361, 91)
        Me.chkActiveSelector.Name = "chkActiveSelector"
        Me.chkActiveSelector.Size = New System.Drawing.Size(162, 17)
        Me.chkActiveSelector.TabIndex = 45
        Me.chkActiveSelector.Text = "Make this the active selector"
        Me.ToolTip1.SetToolTip(Me.chkActiveSelector, "Checking this will tell the signing algorithm to sign outgoing messages with the " & _
                "currently selected selector")
        Me.chkActiveSelector.UseVisualStyleBackColor = True
        Me.chkActiveSelector.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 453)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(424, 14)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "The following needs to be copied into the DNS TXT record above:"
        '
        'txtOutput
        '
        Me.txtOutput.Location = New System.Drawing.Point(11, 470)
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(424, 109)
        Me.txtOutput.TabIndex = 43
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(312, 619)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 44
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(393, 619)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 45
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.Tag = ""
        '
        'frmDKSetup
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(477, 649)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkSignOutgoing)
        Me.Controls.Add(Me.pnlSignControls)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDKSetup"
        Me.Text = "DKIM Configuration"
        Me.pnlSignControls.ResumeLayout(False)
        Me.pnlSignControls.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.numBodyLengthLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstSelectors As System.Windows.Forms.ListBox
    Friend WithEvents cmdNewSelector As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSelector As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkSignOutgoing As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlSignControls As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents chkActiveSelector As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstEncryptAlgorithm As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkUserIdentity As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents optBodyRelaxed As System.Windows.Forms.RadioButton
    Friend WithEvents optBodySimple As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optHeaderRelaxed As System.Windows.Forms.RadioButton
    Friend WithEvents optHeaderSimple As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkBodyLength As System.Windows.Forms.CheckBox
    Friend WithEvents numBodyLengthLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdSetActive As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents txtGranularity As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents chkTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSelectorDomain As System.Windows.Forms.TextBox
End Class
