<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblH = New System.Windows.Forms.Label()
        Me.txtH = New System.Windows.Forms.TextBox()
        Me.lblB = New System.Windows.Forms.Label()
        Me.txtB = New System.Windows.Forms.TextBox()
        Me.lblTw = New System.Windows.Forms.Label()
        Me.txtTw = New System.Windows.Forms.TextBox()
        Me.lblTf = New System.Windows.Forms.Label()
        Me.txtTf = New System.Windows.Forms.TextBox()
        Me.lblE = New System.Windows.Forms.Label()
        Me.txtE = New System.Windows.Forms.TextBox()
        Me.lblFy = New System.Windows.Forms.Label()
        Me.txtFy = New System.Windows.Forms.TextBox()
        Me.lblRy = New System.Windows.Forms.Label()
        Me.txtRy = New System.Windows.Forms.TextBox()
        Me.lblCa = New System.Windows.Forms.Label()
        Me.txtCa = New System.Windows.Forms.TextBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.cmbCode = New System.Windows.Forms.ComboBox()
        Me.chkSeismic = New System.Windows.Forms.CheckBox()
        Me.chkSpecial = New System.Windows.Forms.CheckBox()
        Me.btnCheck = New System.Windows.Forms.Button()
        Me.btnBox = New System.Windows.Forms.Button()
        Me.lblInertia = New System.Windows.Forms.Label()
        Me.picVerdict = New System.Windows.Forms.PictureBox()
        Me.rtbReport = New System.Windows.Forms.RichTextBox()
        Me.picSection = New System.Windows.Forms.PictureBox()
        Me.imlVerdict = New System.Windows.Forms.ImageList(Me.components)
        Me.lstSections = New System.Windows.Forms.ListBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        CType(Me.picVerdict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(85, 20)
        Me.lblName.Text = "نام مقطع"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(100, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(140, 20)
        '
        'lblH
        '
        Me.lblH.Location = New System.Drawing.Point(12, 43)
        Me.lblH.Name = "lblH"
        Me.lblH.Size = New System.Drawing.Size(85, 20)
        Me.lblH.Text = "h (cm)"
        '
        'txtH
        '
        Me.txtH.Location = New System.Drawing.Point(100, 40)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(140, 20)
        Me.txtH.Tag = "h"
        '
        'lblB
        '
        Me.lblB.Location = New System.Drawing.Point(12, 71)
        Me.lblB.Name = "lblB"
        Me.lblB.Size = New System.Drawing.Size(85, 20)
        Me.lblB.Text = "b (cm)"
        '
        'txtB
        '
        Me.txtB.Location = New System.Drawing.Point(100, 68)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(140, 20)
        Me.txtB.Tag = "b"
        '
        'lblTw
        '
        Me.lblTw.Location = New System.Drawing.Point(12, 99)
        Me.lblTw.Name = "lblTw"
        Me.lblTw.Size = New System.Drawing.Size(85, 20)
        Me.lblTw.Text = "tw (cm)"
        '
        'txtTw
        '
        Me.txtTw.Location = New System.Drawing.Point(100, 96)
        Me.txtTw.Name = "txtTw"
        Me.txtTw.Size = New System.Drawing.Size(140, 20)
        Me.txtTw.Tag = "tw"
        '
        'lblTf
        '
        Me.lblTf.Location = New System.Drawing.Point(12, 127)
        Me.lblTf.Name = "lblTf"
        Me.lblTf.Size = New System.Drawing.Size(85, 20)
        Me.lblTf.Text = "tf (cm)"
        '
        'txtTf
        '
        Me.txtTf.Location = New System.Drawing.Point(100, 124)
        Me.txtTf.Name = "txtTf"
        Me.txtTf.Size = New System.Drawing.Size(140, 20)
        Me.txtTf.Tag = "tf"
        '
        'lblE
        '
        Me.lblE.Location = New System.Drawing.Point(12, 155)
        Me.lblE.Name = "lblE"
        Me.lblE.Size = New System.Drawing.Size(85, 20)
        Me.lblE.Text = "E (kg/cm²)"
        '
        'txtE
        '
        Me.txtE.Location = New System.Drawing.Point(100, 152)
        Me.txtE.Name = "txtE"
        Me.txtE.Size = New System.Drawing.Size(140, 20)
        Me.txtE.Tag = "E"
        Me.txtE.Text = "2000000"
        '
        'lblFy
        '
        Me.lblFy.Location = New System.Drawing.Point(12, 183)
        Me.lblFy.Name = "lblFy"
        Me.lblFy.Size = New System.Drawing.Size(85, 20)
        Me.lblFy.Text = "Fy (kg/cm²)"
        '
        'txtFy
        '
        Me.txtFy.Location = New System.Drawing.Point(100, 180)
        Me.txtFy.Name = "txtFy"
        Me.txtFy.Size = New System.Drawing.Size(140, 20)
        Me.txtFy.Tag = "Fy"
        Me.txtFy.Text = "2400"
        '
        'lblRy
        '
        Me.lblRy.Location = New System.Drawing.Point(12, 211)
        Me.lblRy.Name = "lblRy"
        Me.lblRy.Size = New System.Drawing.Size(85, 20)
        Me.lblRy.Text = "Ry"
        '
        'txtRy
        '
        Me.txtRy.Location = New System.Drawing.Point(100, 208)
        Me.txtRy.Name = "txtRy"
        Me.txtRy.Size = New System.Drawing.Size(140, 20)
        Me.txtRy.Tag = "Ry"
        Me.txtRy.Text = "1.15"
        '
        'lblCa
        '
        Me.lblCa.Location = New System.Drawing.Point(12, 239)
        Me.lblCa.Name = "lblCa"
        Me.lblCa.Size = New System.Drawing.Size(85, 20)
        Me.lblCa.Text = "Ca"
        '
        'txtCa
        '
        Me.txtCa.Location = New System.Drawing.Point(100, 236)
        Me.txtCa.Name = "txtCa"
        Me.txtCa.Size = New System.Drawing.Size(140, 20)
        Me.txtCa.Tag = "Ca"
        Me.txtCa.Text = "0"
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(12, 267)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(85, 20)
        Me.lblCode.Text = "مبحث دهم"
        '
        'cmbCode
        '
        Me.cmbCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCode.Items.AddRange(New Object() {"1392", "1401"})
        Me.cmbCode.Location = New System.Drawing.Point(100, 264)
        Me.cmbCode.Name = "cmbCode"
        Me.cmbCode.Size = New System.Drawing.Size(140, 21)
        '
        'chkSeismic
        '
        Me.chkSeismic.Location = New System.Drawing.Point(12, 293)
        Me.chkSeismic.Name = "chkSeismic"
        Me.chkSeismic.Size = New System.Drawing.Size(228, 24)
        Me.chkSeismic.Text = "کنترل فشردگی لرزه ای"
        '
        'chkSpecial
        '
        Me.chkSpecial.Location = New System.Drawing.Point(12, 321)
        Me.chkSpecial.Name = "chkSpecial"
        Me.chkSpecial.Size = New System.Drawing.Size(228, 24)
        Me.chkSpecial.Text = "شکل پذیری ویژه"
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(12, 353)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(110, 30)
        Me.btnCheck.Text = "کنترل"
        '
        'btnBox
        '
        Me.btnBox.Location = New System.Drawing.Point(130, 353)
        Me.btnBox.Name = "btnBox"
        Me.btnBox.Size = New System.Drawing.Size(110, 30)
        Me.btnBox.Text = "مقطع قوطی"
        '
        'lblInertia
        '
        Me.lblInertia.Location = New System.Drawing.Point(12, 393)
        Me.lblInertia.Name = "lblInertia"
        Me.lblInertia.Size = New System.Drawing.Size(170, 20)
        '
        'picVerdict
        '
        Me.picVerdict.Location = New System.Drawing.Point(192, 390)
        Me.picVerdict.Name = "picVerdict"
        Me.picVerdict.Size = New System.Drawing.Size(48, 48)
        Me.picVerdict.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'rtbReport
        '
        Me.rtbReport.Location = New System.Drawing.Point(252, 12)
        Me.rtbReport.Name = "rtbReport"
        Me.rtbReport.Size = New System.Drawing.Size(420, 620)
        '
        'picSection
        '
        Me.picSection.Location = New System.Drawing.Point(684, 12)
        Me.picSection.Name = "picSection"
        Me.picSection.Size = New System.Drawing.Size(400, 400)
        '
        'imlVerdict
        '
        Me.imlVerdict.ImageSize = New System.Drawing.Size(48, 48)
        '
        'lstSections
        '
        Me.lstSections.Location = New System.Drawing.Point(684, 424)
        Me.lstSections.Name = "lstSections"
        Me.lstSections.Size = New System.Drawing.Size(400, 170)
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(684, 602)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(110, 30)
        Me.btnSave.Text = "ذخیره"
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(802, 602)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(110, 30)
        Me.btnOpen.Text = "باز کردن"
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1096, 644)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblH)
        Me.Controls.Add(Me.txtH)
        Me.Controls.Add(Me.lblB)
        Me.Controls.Add(Me.txtB)
        Me.Controls.Add(Me.lblTw)
        Me.Controls.Add(Me.txtTw)
        Me.Controls.Add(Me.lblTf)
        Me.Controls.Add(Me.txtTf)
        Me.Controls.Add(Me.lblE)
        Me.Controls.Add(Me.txtE)
        Me.Controls.Add(Me.lblFy)
        Me.Controls.Add(Me.txtFy)
        Me.Controls.Add(Me.lblRy)
        Me.Controls.Add(Me.txtRy)
        Me.Controls.Add(Me.lblCa)
        Me.Controls.Add(Me.txtCa)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.cmbCode)
        Me.Controls.Add(Me.chkSeismic)
        Me.Controls.Add(Me.chkSpecial)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.btnBox)
        Me.Controls.Add(Me.lblInertia)
        Me.Controls.Add(Me.picVerdict)
        Me.Controls.Add(Me.rtbReport)
        Me.Controls.Add(Me.picSection)
        Me.Controls.Add(Me.lstSections)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnOpen)
        Me.Name = "MainForm"
        Me.Text = "تیرورق"
        CType(Me.picVerdict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblH As System.Windows.Forms.Label
    Friend WithEvents txtH As System.Windows.Forms.TextBox
    Friend WithEvents lblB As System.Windows.Forms.Label
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents lblTw As System.Windows.Forms.Label
    Friend WithEvents txtTw As System.Windows.Forms.TextBox
    Friend WithEvents lblTf As System.Windows.Forms.Label
    Friend WithEvents txtTf As System.Windows.Forms.TextBox
    Friend WithEvents lblE As System.Windows.Forms.Label
    Friend WithEvents txtE As System.Windows.Forms.TextBox
    Friend WithEvents lblFy As System.Windows.Forms.Label
    Friend WithEvents txtFy As System.Windows.Forms.TextBox
    Friend WithEvents lblRy As System.Windows.Forms.Label
    Friend WithEvents txtRy As System.Windows.Forms.TextBox
    Friend WithEvents lblCa As System.Windows.Forms.Label
    Friend WithEvents txtCa As System.Windows.Forms.TextBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents cmbCode As System.Windows.Forms.ComboBox
    Friend WithEvents chkSeismic As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpecial As System.Windows.Forms.CheckBox
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents btnBox As System.Windows.Forms.Button
    Friend WithEvents lblInertia As System.Windows.Forms.Label
    Friend WithEvents picVerdict As System.Windows.Forms.PictureBox
    Friend WithEvents rtbReport As System.Windows.Forms.RichTextBox
    Friend WithEvents picSection As System.Windows.Forms.PictureBox
    Friend WithEvents imlVerdict As System.Windows.Forms.ImageList
    Friend WithEvents lstSections As System.Windows.Forms.ListBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

End Class
