' The program's numbered string table. The code hides its own strings from a reader; this stand-in
' holds none of them, and gives an empty string for every number.
Namespace A
    ''' <summary>
    ''' The class has no fields or instance members, so all access goes through its shared lookup
    ''' and no object of it is ever needed.
    ''' </summary>
    Friend Class c8bc10cb5d25b7161c1a6f181b2f5607a
        ''' <summary>
        ''' This is the only lookup the texts pass through. Whatever it returns for a number is what
        ''' the matching MensajesResx property keeps for the rest of the run.
        ''' </summary>
        Friend Shared Function c2116125bdef47f9f4bdc5304693b00c1(numero As Integer) As String
            Return ""
        End Function
    End Class
End Namespace

''' <summary>The numbered texts that the main window reads, from the same table.</summary>
Friend Class MensajesResx
    ''' <summary>
    ''' Each property is a shared read-only value set once by its initializer when the class is
    ''' first initialized, so the lookup runs a single time per number and later reads just return
    ''' the stored string. If any initializer throws, the type fails to initialize and every
    ''' property of the class then throws TypeInitializationException, not only the one whose lookup
    ''' failed.
    ''' </summary>
    Friend Shared ReadOnly Property Texto3284 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3284)
    ''' <summary>
    ''' The name carries the same number as the argument only by convention. The lookup sees the
    ''' argument alone, so a property renamed without changing its argument still reads the old
    ''' entry.
    ''' </summary>
    Friend Shared ReadOnly Property Texto3941 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(3941)
    Friend Shared ReadOnly Property Texto5773 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(5773)
    Friend Shared ReadOnly Property Texto6786 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(6786)
    Friend Shared ReadOnly Property Texto7634 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7634)
    ''' <summary>
    ''' Because each value is fixed once loaded, a change in what the lookup would return after the
    ''' class is initialized has no effect on these properties.
    ''' </summary>
    Friend Shared ReadOnly Property Texto7991 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(7991)
    Friend Shared ReadOnly Property Texto9135 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9135)
    Friend Shared ReadOnly Property Texto9397 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9397)
    Friend Shared ReadOnly Property Texto9418 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9418)
    ''' <summary>
    ''' There is no setter, so no code can replace a text after load. Another value only shows up if
    ''' the lookup returns it before the class is first touched.
    ''' </summary>
    Friend Shared ReadOnly Property Texto9427 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9427)
    Friend Shared ReadOnly Property Texto9440 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9440)
    Friend Shared ReadOnly Property Texto9457 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9457)
    Friend Shared ReadOnly Property Texto9532 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9532)
    Friend Shared ReadOnly Property Texto9559 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9559)
    Friend Shared ReadOnly Property Texto9568 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9568)
    Friend Shared ReadOnly Property Texto9591 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9591)
    Friend Shared ReadOnly Property Texto9889 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(9889)
    ''' <summary>
    ''' Numbers need not be contiguous or of one width. Each property asks for exactly one entry,
    ''' and nothing here checks that the entry exists.
    ''' </summary>
    Friend Shared ReadOnly Property Texto12779 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12779)
    Friend Shared ReadOnly Property Texto12858 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(12858)
    Friend Shared ReadOnly Property Texto13374 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(13374)
    Friend Shared ReadOnly Property Texto14426 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14426)
    Friend Shared ReadOnly Property Texto14553 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14553)
    Friend Shared ReadOnly Property Texto14564 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14564)
    Friend Shared ReadOnly Property Texto14594 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14594)
    Friend Shared ReadOnly Property Texto14605 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14605)
    Friend Shared ReadOnly Property Texto14616 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14616)
    Friend Shared ReadOnly Property Texto14756 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14756)
    Friend Shared ReadOnly Property Texto14799 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14799)
    Friend Shared ReadOnly Property Texto14820 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14820)
    Friend Shared ReadOnly Property Texto14897 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14897)
    Friend Shared ReadOnly Property Texto14900 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14900)
    Friend Shared ReadOnly Property Texto14969 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14969)
    Friend Shared ReadOnly Property Texto14976 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(14976)
    Friend Shared ReadOnly Property Texto15108 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(15108)
    Friend Shared ReadOnly Property Texto15246 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(15246)
    Friend Shared ReadOnly Property Texto15357 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(15357)
    Friend Shared ReadOnly Property Texto15424 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(15424)
    ''' <summary>
    ''' Initializers run in the order written, but none depends on another, so a new text can go
    ''' anywhere in the list without changing the others.
    ''' </summary>
    Friend Shared ReadOnly Property Texto15551 As String = A.c8bc10cb5d25b7161c1a6f181b2f5607a.c2116125bdef47f9f4bdc5304693b00c1(15551)
End Class
