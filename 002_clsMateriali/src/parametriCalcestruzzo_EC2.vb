''' <summary>
''' Calcestruzzo EC2: la classe è quella di Materiali, qui raggiungibile come cls_Materiali.parametriCalcestruzzo_EC2.
''' </summary>
<Serializable()> _
Public Class parametriCalcestruzzo_EC2
    Inherits Materiali.parametriCalcestruzzo_EC2
End Class
