Partial Class itemledgrform
End Class
