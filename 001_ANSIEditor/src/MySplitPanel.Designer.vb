Partial Class mySplitPanel

End Class
