Partial Class FatalError

End Class
