Partial Class OptimierungForm
    Inherits System.Windows.Forms.Form

End Class
