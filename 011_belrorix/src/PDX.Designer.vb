Friend Class PDX

End Class
