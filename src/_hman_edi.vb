Partial Class _hman_edi
End Class
