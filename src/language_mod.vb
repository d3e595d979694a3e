' Puts German captions on the two buttons of Form1's default instance.
Namespace ProLoad
Module language_mod
    Sub DE()
        Dim form As Form1 = My.Forms.Form1

        form.Button1.Text = "Aufgabe"
        form.Button2.Text = "Sprache"
    End Sub
End Module
End Namespace
