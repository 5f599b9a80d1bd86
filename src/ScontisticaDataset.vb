Partial Class ScontisticaDataSet
End Class
