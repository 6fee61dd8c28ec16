Partial Class Optionen
    Inherits System.Windows.Forms.Form

End Class
