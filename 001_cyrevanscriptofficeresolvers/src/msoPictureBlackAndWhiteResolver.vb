' Produces the integer 3 for msoPictureBlackAndWhite accessed on a picture-color-type subject. MEF
' discovers the class, and InitializeMetadata adds its single private noparam action. That action
' checks for zero parameters, and Execute then stores an IntegerType result on the accessor, marks
' it resolved and returns the same object.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported as IElementResolver, the contract that the composition container looks up.
''' </summary>
<Export(GetType(IElementResolver))>  _
Public Class msoPictureBlackAndWhiteResolver
  Inherits AbstractOfficeResolver
#Region "AbstractElementResolver"

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Private)
    ' _actions receives one entry, and no action taking parameters exists here.
    _actions.Add(action)

  End Sub
#End Region

#Region "IElementResolver"

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoPictureBlackAndWhite"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' Matches msoPictureAutomatic's subject, so both constants are read from the same kind of
      ' subject.
      Return OfficeMsoPictureColorTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      ' A sibling of office.msopicturecolortype.msopictureautomatic.
      Return "office.msopicturecolortype.msopictureblackandwhite"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

#End Region

#Region "Action commands"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPictureColorTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Any argument makes this return False.
            If (accessor.Has0Params) Then Return True Else Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            ' Example: msoPictureBlackAndWhite yields 3, while msoPictureAutomatic yields 1.
            Dim intResult As Result = IntegerType.Result(3)
            accessor.result = intResult
            accessor.resolved = True
            ' Returns what was just stored on the accessor.
            Return accessor.result

        End Function

    End Class
#End Region

End Class
