Partial Class kenshinMessageDataSet
End Class
