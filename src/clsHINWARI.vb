''' <summary>Item discounts; this screen only hands it the connection (its HINWANM query is the form's own).</summary>
Public Class clsHINWARI
    Inherits clsDataBase
End Class
