' Holds a paper size code and a direction code as two Short values, and nothing here checks or
' interprets either value.
Option Strict Off
Option Explicit On

Friend Class SVFPaper

  Private intSize As Short

  Public Property Size() As Short
    Get
      Size = intSize
    End Get
    Set(ByVal value As Short)
      intSize = Value
    End Set
  End Property

  Private intDirection As Short

  Public Property Direction() As Short
    Get
      Direction = intDirection
    End Get
    Set(ByVal value As Short)
      intDirection = Value
    End Set
  End Property

End Class
