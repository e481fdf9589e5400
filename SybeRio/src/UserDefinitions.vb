Partial Class UserDefinitions

End Class
