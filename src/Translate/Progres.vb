Namespace Translate
''' <summary>
''' The progress window that transToCir and transToLat show while they run: Label1 gives the
''' selection's length, Label2 and PBar1 the share of the passes done.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Progres
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.PBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PBar1
        '
        Me.PBar1.Location = New System.Drawing.Point(12, 58)
        Me.PBar1.Maximum = 100
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(360, 23)
        Me.PBar1.Step = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 32)
        Me.Label2.Name = "Label2"
        '
        'Progres
        '
        Me.ClientSize = New System.Drawing.Size(384, 93)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Progres"
        Me.Text = "Translate"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Maximum is 100, so Value reads as a percentage of the passes done; with Step 2, each
    ''' PerformStep call adds 2 and fills the bar in 50 steps.
    ''' </summary>
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
