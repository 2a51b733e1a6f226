Partial Class LANNELIA_SCMDataSet
End Class
