' Resolves the script constant xlExtended to the integer 3. InitializeMetadata puts one read-only
' action into the inherited _actions list, and that action carries the logic. It accepts only
' accessors without parameters and answers them with an IntegerType result of 3 written to the
' accessor, which is then marked resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class xlExtendedResolver
  Inherits AbstractExcelResolver

#Region "Metadata"
  Protected Overrides Sub InitializeMetadata()
    With _actions
      .Add(New action_noparam(ResolverActionAttributes.ReadOnly))
    End With
  End Sub
  Public Overrides ReadOnly Property Name() As String
    Get
      Return "xlExtended"
    End Get
  End Property
  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelConstantsType.Id
    End Get
  End Property
  ''' <summary>
  ''' Shared id; TypeId reads it so instance and static access agree.
  ''' </summary>
  Public Overloads Shared ReadOnly Property Id() As String
    Get
      Return "excel.constants.xlextended"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id()
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "constant"
    End Get
  End Property

#End Region

#Region "Actions"
  Public Class action_noparam
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' The type ids passed here must stay in line with SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      Return False
    End Function
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Example: a bare xlExtended access resolves to 3; returning accessor.result hands back the
      ' object just stored.
      Dim result As Result = IntegerType.Result(3)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
#End Region

End Class
