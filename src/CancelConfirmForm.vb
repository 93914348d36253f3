Public Class CancelConfirmForm

    ' Form1_FormClosing reads only the DialogResult, which the two buttons set.

End Class
