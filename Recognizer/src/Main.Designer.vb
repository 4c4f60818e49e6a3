Namespace Recognizer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblErr = New System.Windows.Forms.Label()
        Me.cmdRecognize = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SouborToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneratorGramatikToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZavřítToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NápovědaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NápovědaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.picBox = New System.Windows.Forms.PictureBox()
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tabPage2 = New System.Windows.Forms.TabPage()
        Me.txtBox2 = New System.Windows.Forms.RichTextBox()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.txtBox1 = New System.Windows.Forms.RichTextBox()
        Me.tabPage3 = New System.Windows.Forms.TabPage()
        Me.txtBox3 = New System.Windows.Forms.RichTextBox()
        Me.tabPage5 = New System.Windows.Forms.TabPage()
        Me.tabTrees = New System.Windows.Forms.TabControl()
        Me.tabPage4 = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdImage = New System.Windows.Forms.Button()
        Me.optScene = New System.Windows.Forms.RadioButton()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.ScényToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkSubs = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.txtTolerance = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.tabPage2.SuspendLayout()
        Me.tabPage1.SuspendLayout()
        Me.tabPage3.SuspendLayout()
        Me.tabPage5.SuspendLayout()
        Me.tabPage4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 1
        '
        'lblErr
        '
        Me.lblErr.AutoSize = True
        Me.lblErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblErr.ForeColor = System.Drawing.Color.Red
        Me.lblErr.Location = New System.Drawing.Point(9, 77)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.Size = New System.Drawing.Size(32, 16)
        Me.lblErr.TabIndex = 3
        Me.lblErr.Text = "###"
        '
        'cmdRecognize
        '
        Me.cmdRecognize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmdRecognize.Location = New System.Drawing.Point(50, 32)
        Me.cmdRecognize.Name = "cmdRecognize"
        Me.cmdRecognize.Size = New System.Drawing.Size(103, 36)
        Me.cmdRecognize.TabIndex = 4
        Me.cmdRecognize.Text = "Rozpoznat"
        Me.cmdRecognize.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog"
        Me.OpenFileDialog.Filter = "Bitmaps|*.bmp"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SouborToolStripMenuItem, Me.ScényToolStripMenuItem, Me.NápovědaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(974, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SouborToolStripMenuItem
        '
        Me.SouborToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GeneratorGramatikToolStripMenuItem, Me.ZavřítToolStripMenuItem})
        Me.SouborToolStripMenuItem.Name = "SouborToolStripMenuItem"
        Me.SouborToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.SouborToolStripMenuItem.Text = "Soubor"
        '
        'GeneratorGramatikToolStripMenuItem
        '
        Me.GeneratorGramatikToolStripMenuItem.Name = "GeneratorGramatikToolStripMenuItem"
        Me.GeneratorGramatikToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.GeneratorGramatikToolStripMenuItem.Text = "Generator gramatik"
        '
        'ZavřítToolStripMenuItem
        '
        Me.ZavřítToolStripMenuItem.Name = "ZavřítToolStripMenuItem"
        Me.ZavřítToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ZavřítToolStripMenuItem.Text = "Zavřít"
        '
        'NápovědaToolStripMenuItem
        '
        Me.NápovědaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NápovědaToolStripMenuItem1})
        Me.NápovědaToolStripMenuItem.Name = "NápovědaToolStripMenuItem"
        Me.NápovědaToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.NápovědaToolStripMenuItem.Text = "Nápověda"
        '
        'NápovědaToolStripMenuItem1
        '
        Me.NápovědaToolStripMenuItem1.Name = "NápovědaToolStripMenuItem1"
        Me.NápovědaToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.NápovědaToolStripMenuItem1.Text = "Nápověda"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.picBox)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 106)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(540, 552)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Testovací scéna"
        '
        'picBox
        '
        Me.picBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBox.Image = CType(resources.GetObject("picBox.Image"), System.Drawing.Image)
        Me.picBox.Location = New System.Drawing.Point(14, 25)
        Me.picBox.Name = "picBox"
        Me.picBox.Size = New System.Drawing.Size(512, 512)
        Me.picBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBox.TabIndex = 6
        Me.picBox.TabStop = False
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabPage2)
        Me.tabControl.Controls.Add(Me.tabPage1)
        Me.tabControl.Controls.Add(Me.tabPage3)
        Me.tabControl.Controls.Add(Me.tabPage5)
        Me.tabControl.Controls.Add(Me.tabPage4)
        Me.tabControl.Location = New System.Drawing.Point(14, 25)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(380, 512)
        Me.tabControl.TabIndex = 10
        '
        'tabPage2
        '
        Me.tabPage2.Controls.Add(Me.txtBox2)
        Me.tabPage2.Location = New System.Drawing.Point(4, 25)
        Me.tabPage2.Name = "tabPage2"
        Me.tabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage2.Size = New System.Drawing.Size(372, 483)
        Me.tabPage2.TabIndex = 1
        Me.tabPage2.Text = "Komponenty"
        Me.tabPage2.UseVisualStyleBackColor = True
        '
        'txtBox2
        '
        Me.txtBox2.Location = New System.Drawing.Point(0, 0)
        Me.txtBox2.Name = "txtBox2"
        Me.txtBox2.Size = New System.Drawing.Size(372, 486)
        Me.txtBox2.TabIndex = 4
        Me.txtBox2.Text = ""
        '
        'tabPage1
        '
        Me.tabPage1.Controls.Add(Me.txtBox1)
        Me.tabPage1.Location = New System.Drawing.Point(4, 25)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage1.Size = New System.Drawing.Size(372, 483)
        Me.tabPage1.TabIndex = 0
        Me.tabPage1.Text = "Gramatika"
        Me.tabPage1.UseVisualStyleBackColor = True
        '
        'txtBox1
        '
        Me.txtBox1.Location = New System.Drawing.Point(0, 0)
        Me.txtBox1.Name = "txtBox1"
        Me.txtBox1.Size = New System.Drawing.Size(372, 486)
        Me.txtBox1.TabIndex = 3
        Me.txtBox1.Text = ""
        '
        'tabPage3
        '
        Me.tabPage3.Controls.Add(Me.txtBox3)
        Me.tabPage3.Location = New System.Drawing.Point(4, 25)
        Me.tabPage3.Name = "tabPage3"
        Me.tabPage3.Size = New System.Drawing.Size(372, 483)
        Me.tabPage3.TabIndex = 2
        Me.tabPage3.Text = "Stopky"
        Me.tabPage3.UseVisualStyleBackColor = True
        '
        'txtBox3
        '
        Me.txtBox3.Location = New System.Drawing.Point(0, 0)
        Me.txtBox3.Name = "txtBox3"
        Me.txtBox3.Size = New System.Drawing.Size(372, 486)
        Me.txtBox3.TabIndex = 4
        Me.txtBox3.Text = ""
        '
        'tabPage5
        '
        Me.tabPage5.Controls.Add(Me.tabTrees)
        Me.tabPage5.Location = New System.Drawing.Point(4, 25)
        Me.tabPage5.Name = "tabPage5"
        Me.tabPage5.Size = New System.Drawing.Size(372, 483)
        Me.tabPage5.TabIndex = 4
        Me.tabPage5.Text = "Stromy"
        Me.tabPage5.UseVisualStyleBackColor = True
        '
        'tabTrees
        '
        Me.tabTrees.Location = New System.Drawing.Point(0, 0)
        Me.tabTrees.Name = "tabTrees"
        Me.tabTrees.SelectedIndex = 0
        Me.tabTrees.Size = New System.Drawing.Size(372, 483)
        Me.tabTrees.TabIndex = 0
        '
        'tabPage4
        '
        Me.tabPage4.Controls.Add(Me.PictureBox1)
        Me.tabPage4.Location = New System.Drawing.Point(4, 25)
        Me.tabPage4.Name = "tabPage4"
        Me.tabPage4.Size = New System.Drawing.Size(372, 483)
        Me.tabPage4.TabIndex = 3
        Me.tabPage4.Text = "Primitiva"
        Me.tabPage4.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(372, 483)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tabControl)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(558, 106)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(404, 552)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Data"
        '
        'cmdHelp
        '
        Me.cmdHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmdHelp.Image = My.Resources.Resources.help24
        Me.cmdHelp.Location = New System.Drawing.Point(926, 32)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(36, 36)
        Me.cmdHelp.TabIndex = 8
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdImage
        '
        Me.cmdImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmdImage.Image = My.Resources.Resources.nut32
        Me.cmdImage.Location = New System.Drawing.Point(8, 32)
        Me.cmdImage.Name = "cmdImage"
        Me.cmdImage.Size = New System.Drawing.Size(36, 36)
        Me.cmdImage.TabIndex = 5
        Me.cmdImage.UseVisualStyleBackColor = True
        '
        'optScene
        '
        Me.optScene.AutoSize = True
        Me.optScene.Checked = True
        Me.optScene.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.optScene.Location = New System.Drawing.Point(159, 40)
        Me.optScene.Name = "optScene"
        Me.optScene.Size = New System.Drawing.Size(125, 20)
        Me.optScene.TabIndex = 12
        Me.optScene.TabStop = True
        Me.optScene.Text = "Testovací scénu"
        Me.optScene.UseVisualStyleBackColor = True
        '
        'optText
        '
        Me.optText.AutoSize = True
        Me.optText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.optText.Location = New System.Drawing.Point(290, 40)
        Me.optText.Name = "optText"
        Me.optText.Size = New System.Drawing.Size(52, 20)
        Me.optText.TabIndex = 13
        Me.optText.Text = "Text"
        Me.optText.UseVisualStyleBackColor = True
        '
        'txtInput
        '
        Me.txtInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtInput.Location = New System.Drawing.Point(348, 39)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(190, 22)
        Me.txtInput.TabIndex = 14
        '
        'ScényToolStripMenuItem
        '
        Me.ScényToolStripMenuItem.Name = "ScényToolStripMenuItem"
        Me.ScényToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.ScényToolStripMenuItem.Text = "Scény"
        '
        'chkSubs
        '
        Me.chkSubs.AutoSize = True
        Me.chkSubs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.chkSubs.Location = New System.Drawing.Point(558, 41)
        Me.chkSubs.Name = "chkSubs"
        Me.chkSubs.Size = New System.Drawing.Size(89, 20)
        Me.chkSubs.TabIndex = 15
        Me.chkSubs.Text = "Substituce"
        Me.chkSubs.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(653, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Délka"
        '
        'txtLength
        '
        Me.txtLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtLength.Location = New System.Drawing.Point(703, 40)
        Me.txtLength.MaxLength = 2
        Me.txtLength.Name = "txtLength"
        Me.txtLength.Size = New System.Drawing.Size(37, 22)
        Me.txtLength.TabIndex = 17
        '
        'txtTolerance
        '
        Me.txtTolerance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtTolerance.Location = New System.Drawing.Point(822, 39)
        Me.txtTolerance.MaxLength = 1
        Me.txtTolerance.Name = "txtTolerance"
        Me.txtTolerance.Size = New System.Drawing.Size(29, 22)
        Me.txtTolerance.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(746, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Tolerance"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(974, 672)
        Me.Controls.Add(Me.txtTolerance)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtLength)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkSubs)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.optText)
        Me.Controls.Add(Me.optScene)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdImage)
        Me.Controls.Add(Me.cmdRecognize)
        Me.Controls.Add(Me.lblErr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(990, 710)
        Me.MinimumSize = New System.Drawing.Size(990, 710)
        Me.Name = "Main"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Recognizer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.tabPage2.ResumeLayout(False)
        Me.tabPage1.ResumeLayout(False)
        Me.tabPage3.ResumeLayout(False)
        Me.tabPage5.ResumeLayout(False)
        Me.tabPage4.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblErr As System.Windows.Forms.Label
    Friend WithEvents cmdRecognize As System.Windows.Forms.Button
    Friend WithEvents cmdImage As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents picBox As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SouborToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZavřítToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NápovědaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NápovědaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeneratorGramatikToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents tabTrees As System.Windows.Forms.TabControl
    Friend WithEvents optScene As System.Windows.Forms.RadioButton
    Friend WithEvents optText As System.Windows.Forms.RadioButton
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents ScényToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkSubs As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents txtTolerance As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
End Namespace
