Partial Class calritraDataSet
End Class
