<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutBox
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Lab_Company As System.Windows.Forms.Label
    Friend WithEvents Lab_Software As System.Windows.Forms.Label
    Friend WithEvents Lab_Version As System.Windows.Forms.Label
    Friend WithEvents Txt_Description As System.Windows.Forms.TextBox
    Friend WithEvents Butt_ok As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutBox))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Lab_Company = New System.Windows.Forms.Label()
        Me.Lab_Software = New System.Windows.Forms.Label()
        Me.Lab_Version = New System.Windows.Forms.Label()
        Me.Txt_Description = New System.Windows.Forms.TextBox()
        Me.Butt_ok = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.ActivationSideImage
        Me.PictureBox1.InitialImage = My.Resources.Resources.ActivationSideImage
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Lab_Company
        '
        resources.ApplyResources(Me.Lab_Company, "Lab_Company")
        Me.Lab_Company.Name = "Lab_Company"
        '
        'Lab_Software
        '
        resources.ApplyResources(Me.Lab_Software, "Lab_Software")
        Me.Lab_Software.Name = "Lab_Software"
        '
        'Lab_Version
        '
        resources.ApplyResources(Me.Lab_Version, "Lab_Version")
        Me.Lab_Version.Name = "Lab_Version"
        '
        'Txt_Description
        '
        Me.Txt_Description.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.Txt_Description, "Txt_Description")
        Me.Txt_Description.Name = "Txt_Description"
        Me.Txt_Description.ReadOnly = True
        Me.Txt_Description.TabStop = False
        '
        'Butt_ok
        '
        resources.ApplyResources(Me.Butt_ok, "Butt_ok")
        Me.Butt_ok.Name = "Butt_ok"
        Me.Butt_ok.UseVisualStyleBackColor = True
        '
        'frmAboutBox
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Butt_ok)
        Me.Controls.Add(Me.Txt_Description)
        Me.Controls.Add(Me.Lab_Version)
        Me.Controls.Add(Me.Lab_Software)
        Me.Controls.Add(Me.Lab_Company)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "frmAboutBox"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
