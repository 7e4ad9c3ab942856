''' <summary>
''' Console_SPECview fills dgv_asc from the ascii_table resource, one row per character, and
''' shows the form modeless.
''' </summary>
Public Class ASC_table

End Class
