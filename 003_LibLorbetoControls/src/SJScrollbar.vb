''' <summary>A three button scrollbar</summary>
Friend Class SJScrollbar

End Class
