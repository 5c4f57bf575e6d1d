<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Pan_Header As System.Windows.Forms.Panel
	Friend WithEvents Lab_Version As System.Windows.Forms.Label
	Public WithEvents Lab_Title As System.Windows.Forms.Label
    Public WithEvents Butt_Exit As System.Windows.Forms.Button
    Public WithEvents Butt_About As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Public WithEvents Lab_NoSerFound As System.Windows.Forms.Label
    Public WithEvents Lab_NoVehSer As System.Windows.Forms.Label
    Public WithEvents Text_TachoSerialNo As System.Windows.Forms.TextBox
    Public WithEvents Lab_VehicleVerify As System.Windows.Forms.Label
    Public WithEvents Lab_Verify_TachoSerialNo As System.Windows.Forms.Label
    Public WithEvents Butt_Verify As System.Windows.Forms.Button
    Public WithEvents Lab_VehMake As System.Windows.Forms.Label
    Public WithEvents Lab_VehModel As System.Windows.Forms.Label
    Public WithEvents Lab_Verify As System.Windows.Forms.Label
    Public WithEvents Lab_VehYear As System.Windows.Forms.Label
    Public WithEvents Lab_NoTool As System.Windows.Forms.Label
    Public WithEvents Lab_NoVehYear As System.Windows.Forms.Label
    Public WithEvents Lab_NoVehModel As System.Windows.Forms.Label
    Public WithEvents Lab_ConfigProg As System.Windows.Forms.Label
    Public WithEvents Lab_NoVehMake As System.Windows.Forms.Label
    Public WithEvents Lab_ConfigNotComp As System.Windows.Forms.Label
    Friend WithEvents ImgLogo As System.Windows.Forms.PictureBox
    Public WithEvents Combo_VehicleYear As System.Windows.Forms.ComboBox
    Public WithEvents Combo_VehicleModel As System.Windows.Forms.ComboBox
    Public WithEvents Combo_VehicleMake As System.Windows.Forms.ComboBox
    Public WithEvents Butt_Config As System.Windows.Forms.Button
    Public WithEvents Lab_ConfigComp As System.Windows.Forms.Label
    Public WithEvents Lab_VehicleConfig As System.Windows.Forms.Label
    Public WithEvents Lab_Config_VehicleYear As System.Windows.Forms.Label
    Public WithEvents Lab_Config_VehicleModel As System.Windows.Forms.Label
    Public WithEvents Lab_Config_VehicleMake As System.Windows.Forms.Label
    Friend WithEvents ImgYes As System.Windows.Forms.PictureBox
    Friend WithEvents ImgNo As System.Windows.Forms.PictureBox
    Public WithEvents Lab_WrongTacho As System.Windows.Forms.Label
    Friend WithEvents Lab_VersNo As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.Pan_Header = New System.Windows.Forms.Panel
        Me.Lab_VersNo = New System.Windows.Forms.Label
        Me.Lab_Version = New System.Windows.Forms.Label
        Me.Lab_Title = New System.Windows.Forms.Label
        Me.Butt_Exit = New System.Windows.Forms.Button
        Me.Butt_About = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Lab_NoSerFound = New System.Windows.Forms.Label
        Me.Lab_NoVehSer = New System.Windows.Forms.Label
        Me.Text_TachoSerialNo = New System.Windows.Forms.TextBox
        Me.Lab_VehicleVerify = New System.Windows.Forms.Label
        Me.Lab_Verify_TachoSerialNo = New System.Windows.Forms.Label
        Me.Butt_Verify = New System.Windows.Forms.Button
        Me.Lab_VehMake = New System.Windows.Forms.Label
        Me.Lab_VehModel = New System.Windows.Forms.Label
        Me.Lab_Verify = New System.Windows.Forms.Label
        Me.Lab_VehYear = New System.Windows.Forms.Label
        Me.Lab_NoTool = New System.Windows.Forms.Label
        Me.Lab_NoVehYear = New System.Windows.Forms.Label
        Me.Lab_NoVehModel = New System.Windows.Forms.Label
        Me.Lab_ConfigProg = New System.Windows.Forms.Label
        Me.Lab_NoVehMake = New System.Windows.Forms.Label
        Me.Lab_ConfigNotComp = New System.Windows.Forms.Label
        Me.ImgLogo = New System.Windows.Forms.PictureBox
        Me.Combo_VehicleYear = New System.Windows.Forms.ComboBox
        Me.Combo_VehicleModel = New System.Windows.Forms.ComboBox
        Me.Combo_VehicleMake = New System.Windows.Forms.ComboBox
        Me.Butt_Config = New System.Windows.Forms.Button
        Me.Lab_ConfigComp = New System.Windows.Forms.Label
        Me.Lab_VehicleConfig = New System.Windows.Forms.Label
        Me.Lab_Config_VehicleYear = New System.Windows.Forms.Label
        Me.Lab_Config_VehicleModel = New System.Windows.Forms.Label
        Me.Lab_Config_VehicleMake = New System.Windows.Forms.Label
        Me.ImgYes = New System.Windows.Forms.PictureBox
        Me.ImgNo = New System.Windows.Forms.PictureBox
        Me.Lab_WrongTacho = New System.Windows.Forms.Label
        Me.Pan_Header.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgYes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pan_Header
        '
        Me.Pan_Header.BackColor = System.Drawing.Color.Transparent
        Me.Pan_Header.BackgroundImage = My.Resources.Resources.masthead
        Me.Pan_Header.Controls.Add(Me.Lab_VersNo)
        Me.Pan_Header.Controls.Add(Me.Lab_Version)
        Me.Pan_Header.Controls.Add(Me.Lab_Title)
        resources.ApplyResources(Me.Pan_Header, "Pan_Header")
        Me.Pan_Header.Name = "Pan_Header"
        '
        'Lab_VersNo
        '
        resources.ApplyResources(Me.Lab_VersNo, "Lab_VersNo")
        Me.Lab_VersNo.ForeColor = System.Drawing.Color.White
        Me.Lab_VersNo.Name = "Lab_VersNo"
        '
        'Lab_Version
        '
        resources.ApplyResources(Me.Lab_Version, "Lab_Version")
        Me.Lab_Version.BackColor = System.Drawing.Color.Transparent
        Me.Lab_Version.ForeColor = System.Drawing.Color.White
        Me.Lab_Version.Name = "Lab_Version"
        '
        'Lab_Title
        '
        resources.ApplyResources(Me.Lab_Title, "Lab_Title")
        Me.Lab_Title.BackColor = System.Drawing.Color.Transparent
        Me.Lab_Title.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_Title.ForeColor = System.Drawing.Color.White
        Me.Lab_Title.Name = "Lab_Title"
        '
        'Butt_Exit
        '
        Me.Butt_Exit.BackColor = System.Drawing.SystemColors.Control
        Me.Butt_Exit.CausesValidation = False
        Me.Butt_Exit.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Butt_Exit, "Butt_Exit")
        Me.Butt_Exit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Butt_Exit.Name = "Butt_Exit"
        Me.Butt_Exit.UseVisualStyleBackColor = False
        '
        'Butt_About
        '
        Me.Butt_About.BackColor = System.Drawing.SystemColors.Control
        Me.Butt_About.CausesValidation = False
        Me.Butt_About.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Butt_About, "Butt_About")
        Me.Butt_About.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Butt_About.Name = "Butt_About"
        Me.Butt_About.UseVisualStyleBackColor = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.CenterLine
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'Lab_NoSerFound
        '
        Me.Lab_NoSerFound.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_NoSerFound.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_NoSerFound, "Lab_NoSerFound")
        Me.Lab_NoSerFound.ForeColor = System.Drawing.Color.Black
        Me.Lab_NoSerFound.Name = "Lab_NoSerFound"
        '
        'Lab_NoVehSer
        '
        Me.Lab_NoVehSer.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_NoVehSer.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_NoVehSer, "Lab_NoVehSer")
        Me.Lab_NoVehSer.ForeColor = System.Drawing.Color.Black
        Me.Lab_NoVehSer.Name = "Lab_NoVehSer"
        '
        'Text_TachoSerialNo
        '
        Me.Text_TachoSerialNo.AcceptsReturn = True
        Me.Text_TachoSerialNo.BackColor = System.Drawing.SystemColors.Window
        Me.Text_TachoSerialNo.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text_TachoSerialNo, "Text_TachoSerialNo")
        Me.Text_TachoSerialNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_TachoSerialNo.Name = "Text_TachoSerialNo"
        '
        'Lab_VehicleVerify
        '
        Me.Lab_VehicleVerify.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_VehicleVerify.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_VehicleVerify, "Lab_VehicleVerify")
        Me.Lab_VehicleVerify.ForeColor = System.Drawing.Color.Black
        Me.Lab_VehicleVerify.Name = "Lab_VehicleVerify"
        '
        'Lab_Verify_TachoSerialNo
        '
        Me.Lab_Verify_TachoSerialNo.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_Verify_TachoSerialNo.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_Verify_TachoSerialNo, "Lab_Verify_TachoSerialNo")
        Me.Lab_Verify_TachoSerialNo.ForeColor = System.Drawing.Color.Black
        Me.Lab_Verify_TachoSerialNo.Name = "Lab_Verify_TachoSerialNo"
        '
        'Butt_Verify
        '
        Me.Butt_Verify.BackColor = System.Drawing.SystemColors.Control
        Me.Butt_Verify.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Butt_Verify, "Butt_Verify")
        Me.Butt_Verify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Butt_Verify.Name = "Butt_Verify"
        Me.Butt_Verify.UseVisualStyleBackColor = False
        '
        'Lab_VehMake
        '
        resources.ApplyResources(Me.Lab_VehMake, "Lab_VehMake")
        Me.Lab_VehMake.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_VehMake.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_VehMake.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_VehMake.Name = "Lab_VehMake"
        '
        'Lab_VehModel
        '
        resources.ApplyResources(Me.Lab_VehModel, "Lab_VehModel")
        Me.Lab_VehModel.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_VehModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_VehModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_VehModel.Name = "Lab_VehModel"
        '
        'Lab_Verify
        '
        Me.Lab_Verify.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_Verify.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_Verify, "Lab_Verify")
        Me.Lab_Verify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_Verify.Name = "Lab_Verify"
        '
        'Lab_VehYear
        '
        resources.ApplyResources(Me.Lab_VehYear, "Lab_VehYear")
        Me.Lab_VehYear.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_VehYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lab_VehYear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_VehYear.Name = "Lab_VehYear"
        '
        'Lab_NoTool
        '
        Me.Lab_NoTool.BackColor = System.Drawing.Color.Transparent
        Me.Lab_NoTool.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_NoTool, "Lab_NoTool")
        Me.Lab_NoTool.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_NoTool.Name = "Lab_NoTool"
        '
        'Lab_NoVehYear
        '
        Me.Lab_NoVehYear.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_NoVehYear.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_NoVehYear, "Lab_NoVehYear")
        Me.Lab_NoVehYear.ForeColor = System.Drawing.Color.Black
        Me.Lab_NoVehYear.Name = "Lab_NoVehYear"
        '
        'Lab_NoVehModel
        '
        Me.Lab_NoVehModel.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_NoVehModel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_NoVehModel, "Lab_NoVehModel")
        Me.Lab_NoVehModel.ForeColor = System.Drawing.Color.Black
        Me.Lab_NoVehModel.Name = "Lab_NoVehModel"
        '
        'Lab_ConfigProg
        '
        Me.Lab_ConfigProg.BackColor = System.Drawing.Color.Transparent
        Me.Lab_ConfigProg.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_ConfigProg, "Lab_ConfigProg")
        Me.Lab_ConfigProg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_ConfigProg.Name = "Lab_ConfigProg"
        '
        'Lab_NoVehMake
        '
        Me.Lab_NoVehMake.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_NoVehMake.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_NoVehMake, "Lab_NoVehMake")
        Me.Lab_NoVehMake.ForeColor = System.Drawing.Color.Black
        Me.Lab_NoVehMake.Name = "Lab_NoVehMake"
        '
        'Lab_ConfigNotComp
        '
        Me.Lab_ConfigNotComp.BackColor = System.Drawing.Color.Transparent
        Me.Lab_ConfigNotComp.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_ConfigNotComp, "Lab_ConfigNotComp")
        Me.Lab_ConfigNotComp.ForeColor = System.Drawing.Color.Red
        Me.Lab_ConfigNotComp.Name = "Lab_ConfigNotComp"
        '
        'ImgLogo
        '
        resources.ApplyResources(Me.ImgLogo, "ImgLogo")
        Me.ImgLogo.Image = My.Resources.Resources.Logo1
        Me.ImgLogo.Name = "ImgLogo"
        Me.ImgLogo.TabStop = False
        '
        'Combo_VehicleYear
        '
        Me.Combo_VehicleYear.BackColor = System.Drawing.SystemColors.Window
        Me.Combo_VehicleYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo_VehicleYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.Combo_VehicleYear, "Combo_VehicleYear")
        Me.Combo_VehicleYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo_VehicleYear.Name = "Combo_VehicleYear"
        '
        'Combo_VehicleModel
        '
        Me.Combo_VehicleModel.BackColor = System.Drawing.SystemColors.Window
        Me.Combo_VehicleModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo_VehicleModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_VehicleModel.DropDownWidth = 300
        resources.ApplyResources(Me.Combo_VehicleModel, "Combo_VehicleModel")
        Me.Combo_VehicleModel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo_VehicleModel.Name = "Combo_VehicleModel"
        '
        'Combo_VehicleMake
        '
        Me.Combo_VehicleMake.BackColor = System.Drawing.SystemColors.Window
        Me.Combo_VehicleMake.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo_VehicleMake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_VehicleMake.DropDownWidth = 300
        resources.ApplyResources(Me.Combo_VehicleMake, "Combo_VehicleMake")
        Me.Combo_VehicleMake.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo_VehicleMake.Name = "Combo_VehicleMake"
        '
        'Butt_Config
        '
        Me.Butt_Config.BackColor = System.Drawing.SystemColors.Control
        Me.Butt_Config.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Butt_Config, "Butt_Config")
        Me.Butt_Config.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Butt_Config.Name = "Butt_Config"
        Me.Butt_Config.UseVisualStyleBackColor = False
        '
        'Lab_ConfigComp
        '
        Me.Lab_ConfigComp.BackColor = System.Drawing.Color.Transparent
        Me.Lab_ConfigComp.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_ConfigComp, "Lab_ConfigComp")
        Me.Lab_ConfigComp.ForeColor = System.Drawing.Color.Green
        Me.Lab_ConfigComp.Name = "Lab_ConfigComp"
        '
        'Lab_VehicleConfig
        '
        Me.Lab_VehicleConfig.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_VehicleConfig.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_VehicleConfig, "Lab_VehicleConfig")
        Me.Lab_VehicleConfig.ForeColor = System.Drawing.Color.Black
        Me.Lab_VehicleConfig.Name = "Lab_VehicleConfig"
        '
        'Lab_Config_VehicleYear
        '
        Me.Lab_Config_VehicleYear.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_Config_VehicleYear.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_Config_VehicleYear, "Lab_Config_VehicleYear")
        Me.Lab_Config_VehicleYear.ForeColor = System.Drawing.Color.Black
        Me.Lab_Config_VehicleYear.Name = "Lab_Config_VehicleYear"
        '
        'Lab_Config_VehicleModel
        '
        Me.Lab_Config_VehicleModel.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_Config_VehicleModel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_Config_VehicleModel, "Lab_Config_VehicleModel")
        Me.Lab_Config_VehicleModel.ForeColor = System.Drawing.Color.Black
        Me.Lab_Config_VehicleModel.Name = "Lab_Config_VehicleModel"
        '
        'Lab_Config_VehicleMake
        '
        Me.Lab_Config_VehicleMake.BackColor = System.Drawing.SystemColors.Window
        Me.Lab_Config_VehicleMake.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_Config_VehicleMake, "Lab_Config_VehicleMake")
        Me.Lab_Config_VehicleMake.ForeColor = System.Drawing.Color.Black
        Me.Lab_Config_VehicleMake.Name = "Lab_Config_VehicleMake"
        '
        'ImgYes
        '
        Me.ImgYes.Image = My.Resources.Resources.GreenTick
        resources.ApplyResources(Me.ImgYes, "ImgYes")
        Me.ImgYes.Name = "ImgYes"
        Me.ImgYes.TabStop = False
        '
        'ImgNo
        '
        Me.ImgNo.Image = My.Resources.Resources.RedCross
        resources.ApplyResources(Me.ImgNo, "ImgNo")
        Me.ImgNo.Name = "ImgNo"
        Me.ImgNo.TabStop = False
        '
        'Lab_WrongTacho
        '
        Me.Lab_WrongTacho.BackColor = System.Drawing.Color.Transparent
        Me.Lab_WrongTacho.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Lab_WrongTacho, "Lab_WrongTacho")
        Me.Lab_WrongTacho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lab_WrongTacho.Name = "Lab_WrongTacho"
        '
        'FrmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.Lab_WrongTacho)
        Me.Controls.Add(Me.Lab_NoVehModel)
        Me.Controls.Add(Me.Lab_NoVehYear)
        Me.Controls.Add(Me.Lab_NoVehMake)
        Me.Controls.Add(Me.ImgLogo)
        Me.Controls.Add(Me.Combo_VehicleYear)
        Me.Controls.Add(Me.Combo_VehicleModel)
        Me.Controls.Add(Me.Combo_VehicleMake)
        Me.Controls.Add(Me.Butt_Config)
        Me.Controls.Add(Me.Lab_VehicleConfig)
        Me.Controls.Add(Me.Lab_Config_VehicleYear)
        Me.Controls.Add(Me.Lab_Config_VehicleModel)
        Me.Controls.Add(Me.Lab_Config_VehicleMake)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Text_TachoSerialNo)
        Me.Controls.Add(Me.Lab_VehicleVerify)
        Me.Controls.Add(Me.Lab_Verify_TachoSerialNo)
        Me.Controls.Add(Me.Butt_Verify)
        Me.Controls.Add(Me.Lab_VehMake)
        Me.Controls.Add(Me.Lab_VehModel)
        Me.Controls.Add(Me.Lab_VehYear)
        Me.Controls.Add(Me.Pan_Header)
        Me.Controls.Add(Me.Butt_About)
        Me.Controls.Add(Me.Butt_Exit)
        Me.Controls.Add(Me.Lab_Verify)
        Me.Controls.Add(Me.Lab_NoSerFound)
        Me.Controls.Add(Me.Lab_NoVehSer)
        Me.Controls.Add(Me.ImgYes)
        Me.Controls.Add(Me.Lab_ConfigComp)
        Me.Controls.Add(Me.ImgNo)
        Me.Controls.Add(Me.Lab_ConfigNotComp)
        Me.Controls.Add(Me.Lab_NoTool)
        Me.Controls.Add(Me.Lab_ConfigProg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.Pan_Header.ResumeLayout(False)
        Me.Pan_Header.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgYes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
