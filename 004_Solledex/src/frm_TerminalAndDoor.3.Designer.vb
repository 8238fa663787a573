Partial Class frm_TerminalAndDoor
    Inherits System.Windows.Forms.Form

End Class
