Partial Class dstCompass
End Class
