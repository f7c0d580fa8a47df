Partial Class Reg_MSCOMM

End Class
