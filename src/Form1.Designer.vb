<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Timer20ms = New System.Windows.Forms.Timer(Me.components)
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_InstalledModels = New System.Windows.Forms.Button()
        Me.Button_ModelInfo = New System.Windows.Forms.Button()
        Me.Button_DownloadOllama = New System.Windows.Forms.Button()
        Me.Button_Edit_Model_List = New System.Windows.Forms.Button()
        Me.Button_DeleteModel = New System.Windows.Forms.Button()
        Me.Button_InstallModel = New System.Windows.Forms.Button()
        Me.ComboBox_Model = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_RemoteIP = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button_StartServer = New System.Windows.Forms.Button()
        Me.btn_ClearAll = New System.Windows.Forms.Button()
        Me.btm_Random = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer20ms
        '
        '
        'RTB
        '
        Me.RTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.RTB.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.RTB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RTB.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTB.ForeColor = System.Drawing.Color.Black
        Me.RTB.Location = New System.Drawing.Point(216, 15)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(376, 409)
        Me.RTB.TabIndex = 73
        Me.RTB.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.Add(Me.Button_InstalledModels)
        Me.GroupBox1.Controls.Add(Me.Button_ModelInfo)
        Me.GroupBox1.Controls.Add(Me.Button_DownloadOllama)
        Me.GroupBox1.Controls.Add(Me.Button_Edit_Model_List)
        Me.GroupBox1.Controls.Add(Me.Button_DeleteModel)
        Me.GroupBox1.Controls.Add(Me.Button_InstallModel)
        Me.GroupBox1.Controls.Add(Me.ComboBox_Model)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(188, 270)
        Me.GroupBox1.TabIndex = 72
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "LLM models"
        '
        'Button_InstalledModels
        '
        Me.Button_InstalledModels.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button_InstalledModels.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button_InstalledModels.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_InstalledModels.Location = New System.Drawing.Point(11, 157)
        Me.Button_InstalledModels.Name = "Button_InstalledModels"
        Me.Button_InstalledModels.Size = New System.Drawing.Size(167, 26)
        Me.Button_InstalledModels.TabIndex = 81
        Me.Button_InstalledModels.Text = "Show installed models"
        Me.Button_InstalledModels.UseVisualStyleBackColor = False
        '
        'Button_ModelInfo
        '
        Me.Button_ModelInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button_ModelInfo.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button_ModelInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_ModelInfo.Location = New System.Drawing.Point(11, 127)
        Me.Button_ModelInfo.Name = "Button_ModelInfo"
        Me.Button_ModelInfo.Size = New System.Drawing.Size(167, 26)
        Me.Button_ModelInfo.TabIndex = 80
        Me.Button_ModelInfo.Text = "Show model info"
        Me.Button_ModelInfo.UseVisualStyleBackColor = False
        '
        'Button_DownloadOllama
        '
        Me.Button_DownloadOllama.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button_DownloadOllama.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button_DownloadOllama.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_DownloadOllama.Location = New System.Drawing.Point(11, 229)
        Me.Button_DownloadOllama.Name = "Button_DownloadOllama"
        Me.Button_DownloadOllama.Size = New System.Drawing.Size(167, 26)
        Me.Button_DownloadOllama.TabIndex = 79
        Me.Button_DownloadOllama.Text = "Download Ollama"
        Me.Button_DownloadOllama.UseVisualStyleBackColor = False
        '
        'Button_Edit_Model_List
        '
        Me.Button_Edit_Model_List.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button_Edit_Model_List.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button_Edit_Model_List.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_Edit_Model_List.Location = New System.Drawing.Point(11, 198)
        Me.Button_Edit_Model_List.Name = "Button_Edit_Model_List"
        Me.Button_Edit_Model_List.Size = New System.Drawing.Size(167, 26)
        Me.Button_Edit_Model_List.TabIndex = 78
        Me.Button_Edit_Model_List.Text = "Edit model list"
        Me.Button_Edit_Model_List.UseVisualStyleBackColor = False
        '
        'Button_DeleteModel
        '
        Me.Button_DeleteModel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button_DeleteModel.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button_DeleteModel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_DeleteModel.Location = New System.Drawing.Point(11, 88)
        Me.Button_DeleteModel.Name = "Button_DeleteModel"
        Me.Button_DeleteModel.Size = New System.Drawing.Size(167, 26)
        Me.Button_DeleteModel.TabIndex = 77
        Me.Button_DeleteModel.Text = "Delete model"
        Me.Button_DeleteModel.UseVisualStyleBackColor = False
        '
        'Button_InstallModel
        '
        Me.Button_InstallModel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button_InstallModel.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button_InstallModel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_InstallModel.Location = New System.Drawing.Point(11, 58)
        Me.Button_InstallModel.Name = "Button_InstallModel"
        Me.Button_InstallModel.Size = New System.Drawing.Size(167, 26)
        Me.Button_InstallModel.TabIndex = 76
        Me.Button_InstallModel.Text = "Install model"
        Me.Button_InstallModel.UseVisualStyleBackColor = False
        '
        'ComboBox_Model
        '
        Me.ComboBox_Model.BackColor = System.Drawing.Color.White
        Me.ComboBox_Model.DropDownHeight = 999
        Me.ComboBox_Model.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Model.DropDownWidth = 300
        Me.ComboBox_Model.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox_Model.ForeColor = System.Drawing.Color.Black
        Me.ComboBox_Model.FormattingEnabled = True
        Me.ComboBox_Model.IntegralHeight = False
        Me.ComboBox_Model.Items.AddRange(New Object() {"llama3.1", "gemma2:2b", "gemma2:9b", "gemma2:27b", "phi3", "phi3:3.8b        ", "phi3:14b", "codellama:7b", "mathstral:latest"})
        Me.ComboBox_Model.Location = New System.Drawing.Point(11, 27)
        Me.ComboBox_Model.Name = "ComboBox_Model"
        Me.ComboBox_Model.Size = New System.Drawing.Size(167, 26)
        Me.ComboBox_Model.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(161, 43)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Write here the IP of the computer where the ollama server. is running."
        '
        'TextBox_RemoteIP
        '
        Me.TextBox_RemoteIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox_RemoteIP.BackColor = System.Drawing.Color.White
        Me.TextBox_RemoteIP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_RemoteIP.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.TextBox_RemoteIP.ForeColor = System.Drawing.Color.DimGray
        Me.TextBox_RemoteIP.Location = New System.Drawing.Point(11, 74)
        Me.TextBox_RemoteIP.Name = "TextBox_RemoteIP"
        Me.TextBox_RemoteIP.Size = New System.Drawing.Size(167, 29)
        Me.TextBox_RemoteIP.TabIndex = 74
        Me.TextBox_RemoteIP.Text = "localhost"
        Me.TextBox_RemoteIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button1.Location = New System.Drawing.Point(215, 438)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(186, 31)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Send prompt"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TextBox_RemoteIP)
        Me.GroupBox2.Controls.Add(Me.Button_StartServer)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 292)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(188, 177)
        Me.GroupBox2.TabIndex = 75
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ollama server"
        '
        'Button_StartServer
        '
        Me.Button_StartServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Button_StartServer.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.Button_StartServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Button_StartServer.Location = New System.Drawing.Point(11, 118)
        Me.Button_StartServer.Name = "Button_StartServer"
        Me.Button_StartServer.Size = New System.Drawing.Size(167, 42)
        Me.Button_StartServer.TabIndex = 75
        Me.Button_StartServer.Text = "Start Ollama server " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on this computer"
        Me.Button_StartServer.UseVisualStyleBackColor = False
        '
        'btn_ClearAll
        '
        Me.btn_ClearAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ClearAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btn_ClearAll.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.btn_ClearAll.Location = New System.Drawing.Point(407, 438)
        Me.btn_ClearAll.Name = "btn_ClearAll"
        Me.btn_ClearAll.Size = New System.Drawing.Size(88, 31)
        Me.btn_ClearAll.TabIndex = 76
        Me.btn_ClearAll.Text = "Clear all"
        Me.btn_ClearAll.UseVisualStyleBackColor = False
        '
        'btm_Random
        '
        Me.btm_Random.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btm_Random.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btm_Random.Font = New System.Drawing.Font("Arial", 11.0!)
        Me.btm_Random.Location = New System.Drawing.Point(501, 438)
        Me.btm_Random.Name = "btm_Random"
        Me.btm_Random.Size = New System.Drawing.Size(88, 31)
        Me.btm_Random.TabIndex = 77
        Me.btm_Random.Text = "Random"
        Me.btm_Random.UseVisualStyleBackColor = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(604, 481)
        Me.Controls.Add(Me.btm_Random)
        Me.Controls.Add(Me.btn_ClearAll)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RTB)
        Me.Controls.Add(Me.Button1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(620, 520)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer20ms As System.Windows.Forms.Timer
    Friend WithEvents RTB As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox_Model As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_RemoteIP As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_StartServer As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Edit_Model_List As System.Windows.Forms.Button
    Friend WithEvents Button_DeleteModel As System.Windows.Forms.Button
    Friend WithEvents Button_InstallModel As System.Windows.Forms.Button
    Friend WithEvents Button_DownloadOllama As System.Windows.Forms.Button
    Friend WithEvents Button_InstalledModels As System.Windows.Forms.Button
    Friend WithEvents Button_ModelInfo As System.Windows.Forms.Button
    Friend WithEvents btn_ClearAll As System.Windows.Forms.Button
    Friend WithEvents btm_Random As System.Windows.Forms.Button

End Class
