' Holds two serializable data classes, one pairing an image file name with a document ID and one
' pairing a parameter name with a required flag. Also provides a comparer that orders strings
' naturally. It splits each string into leading text and a trailing digit run, then compares text
' first and digits second.
Imports System
Imports System.Collections.Generic

<Serializable()>
Public Class ImageDefinition
  Private _fileName As String
  Private _docId As Integer

  Public Sub New(ByVal fileName As String, ByVal docId As Integer)
    _fileName = fileName
    _docId = docId
  End Sub

  Public Property FileName() As String
    Get
      Return _fileName
    End Get
    Set(ByVal value As String)
      _fileName = value
    End Set
  End Property

  Public Property DocID() As Integer
    Get
      Return _docId
    End Get
    Set(ByVal value As Integer)
      _docId = value
    End Set
  End Property
End Class

<Serializable()>
Public Class ParameterDefinition
  Private _name As String
  Private _isRequired As Boolean

  Public Sub New(ByVal name As String, ByVal isRequired As Boolean)
    _name = name
    _isRequired = isRequired
  End Sub

  Public Property Name() As String
    Get
      Return _name
    End Get

    Set(ByVal value As String)
      _name = value
    End Set
  End Property

  Public Property IsRequired() As Boolean
    Get
      Return _isRequired
    End Get

    Set(ByVal value As Boolean)
      _isRequired = value
    End Set
  End Property
End Class


''' <summary>
''' Implements the <see cref="IComparer(Of T)"/> interface in a natural way, so that humans expect.
''' <seealso cref="IComparer(Of T)" />
''' </summary>
Public Class NaturalSortComparer
  Implements IComparer(Of String)
  Private _comparisonMode As StringComparison

  Public Sub New(ByVal comparisonMode As StringComparison)
    _comparisonMode = comparisonMode
  End Sub

  Public Sub New()
    ' Defaults to culture-sensitive comparison, and the chosen mode is used for both the text and
    ' digit parts.
    Me.New(StringComparison.CurrentCulture)
  End Sub

  Public Function Compare(ByVal string1 As String, ByVal string2 As String) As Integer Implements IComparer(Of String).Compare
    ' Null or empty input skips splitting, and String.Compare puts null before any other string.
    If String.IsNullOrEmpty(string1) OrElse String.IsNullOrEmpty(string2) Then
      Return String.Compare(string1, string2, _comparisonMode)
    End If

    Dim string1Parts = splitString(string1)
    Dim string2Parts = splitString(string2)

    Dim textPartComparision = String.Compare(string1Parts(0), string2Parts(0), _comparisonMode)
    If textPartComparision <> 0 Then
      Return textPartComparision
    End If
    ' A shorter digit run is a smaller number, so comparing lengths orders numbers of any size
    ' without parsing. For "file9" against "file10", the text parts match and length 1 against 2
    ' gives a negative result.
    Dim numericPartComparision = string1Parts(1).Length.CompareTo(string2Parts(1).Length)
    If numericPartComparision <> 0 Then
      Return numericPartComparision
    End If
    ' Runs of equal length compare character by character, which matches numeric order.
    Return String.Compare(string1Parts(1), string2Parts(1), _comparisonMode)
  End Function

  Private Shared Function splitString(ByVal source As String) As String()
    If String.IsNullOrEmpty(source) Then
      Return {String.Empty, String.Empty}
    End If
    ' Scans back over ASCII digits only. If the whole string is digits, position ends at -1 and
    ' the text part is empty.
    Dim position = source.Length - 1
    While position >= 0 AndAlso isDigit(source(position))
      position -= 1
    End While
    Return {If(source.Substring(0, position + 1), String.Empty),
                       If(source.Substring(position + 1), String.Empty)}
  End Function

  Private Shared Function isDigit(ByVal c As Char) As Boolean
    Return c >= "0"c AndAlso c <= "9"c
  End Function
End Class
