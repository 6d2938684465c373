Namespace Global.Bitfrickler.Windows.Forms

    ''' <summary>
    ''' The channel list's ListView.
    ''' </summary>
    Public Class ListViewEx
        Inherits System.Windows.Forms.ListView

    End Class

End Namespace
