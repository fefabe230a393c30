Partial Class calritraDataSet

    '''<summary>
    '''A row of the LogBook table; its values are read by column name.
    '''</summary>
    Partial Public Class LogBookRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    Public Delegate Sub LogBookRowChangeEventHandler(ByVal sender As Object, ByVal e As LogBookRowChangeEvent)

    Public Delegate Sub LogbookExportRowChangeHandler(ByVal sender As Object, ByVal e As LogbookExportRowChangeEvent)

End Class
