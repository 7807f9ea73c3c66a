Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Demo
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Klawisz_szablony = New System.Windows.Forms.Button
        Me.Klawisz_dzial = New System.Windows.Forms.Button
        Me.Klawisz_zaloga = New System.Windows.Forms.Button
        Me.Klawisz_Fil2010 = New System.Windows.Forms.Button
        Me.Klawisz_swieta = New System.Windows.Forms.Button
        Me.Klawisz_szablony_wszystkim = New System.Windows.Forms.Button
        Me.Klawisz_szablony_od_dzisiaj = New System.Windows.Forms.Button
        Me.Klawisz_zegar = New System.Windows.Forms.Button
        Me.Klawisz_gate = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Info = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Klawisz_szablony
        '
        Me.Klawisz_szablony.Location = New System.Drawing.Point(10, 10)
        Me.Klawisz_szablony.Name = "Klawisz_szablony"
        Me.Klawisz_szablony.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_szablony.TabIndex = 0
        Me.Klawisz_szablony.Text = "Wypełnianie tabeli szablony"
        Me.Klawisz_szablony.UseVisualStyleBackColor = True
        '
        'Klawisz_dzial
        '
        Me.Klawisz_dzial.Location = New System.Drawing.Point(10, 55)
        Me.Klawisz_dzial.Name = "Klawisz_dzial"
        Me.Klawisz_dzial.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_dzial.TabIndex = 1
        Me.Klawisz_dzial.Text = "Wypełnianie tabeli dział"
        Me.Klawisz_dzial.UseVisualStyleBackColor = True
        '
        'Klawisz_zaloga
        '
        Me.Klawisz_zaloga.Location = New System.Drawing.Point(10, 100)
        Me.Klawisz_zaloga.Name = "Klawisz_zaloga"
        Me.Klawisz_zaloga.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_zaloga.TabIndex = 2
        Me.Klawisz_zaloga.Text = "Wypełnianie tabeli załoga"
        Me.Klawisz_zaloga.UseVisualStyleBackColor = True
        '
        'Klawisz_Fil2010
        '
        Me.Klawisz_Fil2010.Location = New System.Drawing.Point(10, 145)
        Me.Klawisz_Fil2010.Name = "Klawisz_Fil2010"
        Me.Klawisz_Fil2010.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_Fil2010.TabIndex = 3
        Me.Klawisz_Fil2010.Text = "Wypełnianie tabeli Fil2010"
        Me.Klawisz_Fil2010.UseVisualStyleBackColor = True
        '
        'Klawisz_swieta
        '
        Me.Klawisz_swieta.Location = New System.Drawing.Point(10, 190)
        Me.Klawisz_swieta.Name = "Klawisz_swieta"
        Me.Klawisz_swieta.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_swieta.TabIndex = 4
        Me.Klawisz_swieta.Text = "Wpisywanie świąt"
        Me.Klawisz_swieta.UseVisualStyleBackColor = True
        '
        'Klawisz_szablony_wszystkim
        '
        Me.Klawisz_szablony_wszystkim.Location = New System.Drawing.Point(10, 235)
        Me.Klawisz_szablony_wszystkim.Name = "Klawisz_szablony_wszystkim"
        Me.Klawisz_szablony_wszystkim.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_szablony_wszystkim.TabIndex = 5
        Me.Klawisz_szablony_wszystkim.Text = "Wpisywanie szablonów wszystkim pracownikom"
        Me.Klawisz_szablony_wszystkim.UseVisualStyleBackColor = True
        '
        'Klawisz_szablony_od_dzisiaj
        '
        Me.Klawisz_szablony_od_dzisiaj.Location = New System.Drawing.Point(10, 280)
        Me.Klawisz_szablony_od_dzisiaj.Name = "Klawisz_szablony_od_dzisiaj"
        Me.Klawisz_szablony_od_dzisiaj.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_szablony_od_dzisiaj.TabIndex = 6
        Me.Klawisz_szablony_od_dzisiaj.Text = "Wpisywanie szablonów od dzisiaj"
        Me.Klawisz_szablony_od_dzisiaj.UseVisualStyleBackColor = True
        '
        'Klawisz_zegar
        '
        Me.Klawisz_zegar.Location = New System.Drawing.Point(10, 325)
        Me.Klawisz_zegar.Name = "Klawisz_zegar"
        Me.Klawisz_zegar.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_zegar.TabIndex = 7
        Me.Klawisz_zegar.Text = "Wpisywanie zapisów zegara"
        Me.Klawisz_zegar.UseVisualStyleBackColor = True
        '
        'Klawisz_gate
        '
        Me.Klawisz_gate.Location = New System.Drawing.Point(10, 370)
        Me.Klawisz_gate.Name = "Klawisz_gate"
        Me.Klawisz_gate.Size = New System.Drawing.Size(350, 39)
        Me.Klawisz_gate.TabIndex = 8
        Me.Klawisz_gate.Text = "Wpisywanie urządzeń"
        Me.Klawisz_gate.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(420, 10)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(150, 39)
        Me.Klawisz_Koniec.TabIndex = 9
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Info
        '
        Me.Info.AutoSize = True
        Me.Info.Location = New System.Drawing.Point(10, 425)
        Me.Info.Name = "Info"
        Me.Info.Size = New System.Drawing.Size(0, 13)
        '
        'Demo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.Klawisz_szablony)
        Me.Controls.Add(Me.Klawisz_dzial)
        Me.Controls.Add(Me.Klawisz_zaloga)
        Me.Controls.Add(Me.Klawisz_Fil2010)
        Me.Controls.Add(Me.Klawisz_swieta)
        Me.Controls.Add(Me.Klawisz_szablony_wszystkim)
        Me.Controls.Add(Me.Klawisz_szablony_od_dzisiaj)
        Me.Controls.Add(Me.Klawisz_zegar)
        Me.Controls.Add(Me.Klawisz_gate)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Info)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Demo"
        Me.Text = "Demo"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Klawisz_szablony As System.Windows.Forms.Button
    Friend WithEvents Klawisz_dzial As System.Windows.Forms.Button
    Friend WithEvents Klawisz_zaloga As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Fil2010 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_swieta As System.Windows.Forms.Button
    Friend WithEvents Klawisz_szablony_wszystkim As System.Windows.Forms.Button
    Friend WithEvents Klawisz_szablony_od_dzisiaj As System.Windows.Forms.Button
    Friend WithEvents Klawisz_zegar As System.Windows.Forms.Button
    Friend WithEvents Klawisz_gate As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Info As System.Windows.Forms.Label
End Class
End Namespace
