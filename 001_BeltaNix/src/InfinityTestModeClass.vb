''' <summary>
''' Holds the test-mode flag shared by InfinityDef, the sensor classes and the instrument drivers.
''' </summary>
Public Class InfinityTestModeClass
    Public Shared InTestMode As Boolean
End Class
