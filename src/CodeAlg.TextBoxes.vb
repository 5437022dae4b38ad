Partial Module CodeAlg
    '--------------------------------------------------------------------
    Public WithEvents Окно10Текст30 As runT
    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles clause bound to one follows
    ''' whatever runT object is assigned to the field, so reassigning it moves the events.
    ''' </summary>
    Public WithEvents Окно10Текст40 As runT
    Public WithEvents Окно10Текст50 As runT
    Public WithEvents Окно10Текст60 As runT
    Public WithEvents Окно10Текст80 As runT
    Public WithEvents Окно10Текст90 As runT
    Public WithEvents Окно10Текст120 As runT
    Public WithEvents Окно10Текст140 As runT
    Public WithEvents Окно10Текст150 As runT
End Module
