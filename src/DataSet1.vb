Partial Class DataSet1
    Partial Class TACTICDataTable

    End Class

End Class
