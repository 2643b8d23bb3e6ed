''' <summary>
''' A read-only page of steps for one module. HelpVC, HelpHVW, BOPRHelp and SPEB each set its
''' title and text; the modules open them modeless.
''' </summary>
Public Class HelpPage
End Class
