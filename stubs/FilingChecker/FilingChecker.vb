' Stand-in for the Filing Checker, the separate program that FrmPoller starts from the exepath
' folder. The real one is not rebuilt here: this one only opens a small window saying so.
Imports System.Drawing
Imports System.Windows.Forms

Module FilingChecker
    Sub Main()
        Dim oForm As New Form With {.Text = "Filing Checker", .ClientSize = New Size(440, 80)}
        oForm.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Text = "Stand-in for the Filing Checker, which checks pending filings from the taskbar. It does nothing else."})
        Application.Run(oForm)
    End Sub
End Module
