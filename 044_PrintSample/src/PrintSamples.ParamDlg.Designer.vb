Partial Class PrintSamples
    Inherits MIVOTOR.ParamDlg

End Class
