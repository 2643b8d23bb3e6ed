Partial Class PBCover
    Inherits System.Windows.Forms.Form

End Class
