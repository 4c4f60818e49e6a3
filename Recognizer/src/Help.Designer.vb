Namespace Recognizer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Help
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
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtHelp = New System.Windows.Forms.RichTextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(569, 14)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(103, 36)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Zavřít"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.help24
        Me.PictureBox1.Location = New System.Drawing.Point(12, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'txtHelp
        '
        Me.txtHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtHelp.Location = New System.Drawing.Point(12, 62)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.Size = New System.Drawing.Size(660, 420)
        Me.txtHelp.TabIndex = 0
        Me.txtHelp.Text = "Hlavní okno" & vbLf & vbLf & _
            "Zvolte Testovací scénu a vyberte ji z menu Scény, nebo ji otevřete tlačítkem vlevo nahoře (soubor *.bmp). " & _
            "Nebo zvolte Text a do pole vedle napište řetězcový kód komponenty z písmen A až H (směry nahoru, vpravo nahoru, vpravo, " & _
            "vpravo dolů, dolů, vlevo dolů, vlevo a vlevo nahoru), R a X." & vbLf & vbLf & _
            "Délka je nejmenší počet bodů úseku obrysu, který dostane písmeno, Tolerance povolená odchylka bodu od směru v pixelech. " & _
            "Se Substitucí se kratší mezera mezi úseky zapíše jako X." & vbLf & vbLf & _
            "Tlačítko Rozpoznat najde v testovací scéně obrysy komponent, převede je na řetězcové kódy, rozparsuje je gramatikou " & _
            "a pojmenuje podle katalogu; ve scéně komponenty orámuje a popíše. Kód, který neodpovídá žádné komponentě katalogu, " & _
            "dostane jméno Nenalezeno." & vbLf & vbLf & _
            "Záložky vpravo: Komponenty (nalezené a známé komponenty), Gramatika (gramatika katalogu), Stopky (doba jednotlivých " & _
            "kroků), Stromy (derivační strom každého obrysu) a Primitiva." & vbLf & vbLf & _
            "Generátor gramatik" & vbLf & vbLf & _
            "Otevře se z menu Soubor. Do levého pole napište řetězcové kódy komponent, každý na samostatný řádek, a stiskněte " & _
            "Generovat. Vpravo se zobrazí terminály a pravidla gramatiky, která kódy přijímá i s vynechaným, změněným nebo " & _
            "přidaným písmenem."
        '
        'Help
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(684, 494)
        Me.Controls.Add(Me.txtHelp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Help"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nápověda"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtHelp As System.Windows.Forms.RichTextBox

End Class
End Namespace
