''' <summary>
''' Declares an empty class with no members, fields, or behaviour of its own.
''' </summary>
Class xtraTrialBalance

End Class
