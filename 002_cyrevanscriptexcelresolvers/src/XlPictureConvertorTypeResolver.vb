' Makes XlPictureConvertorType available to scripts: applied to an Excel subject, it yields a
' value of the picture-convertor type rather than a number. The MEF Export attribute lets a
' composition container find the class as an IElementResolver. InitializeMetadata puts one
' parameterless action into the inherited _actions list, and that action's CanHandle and Execute
' decide whether a use matches and then resolve it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> _
Public Class XlPictureConvertorTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is registered with NoAttributes, while each member resolver below that uses
        ' this type as its subject registers Constant.
        Dim action_0 = New action_noparam(ResolverActionAttributes.NoAttributes)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPictureConvertorType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPictureConvertorTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpictureconvertortype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlpictureconvertortype"
        End Get
    End Property

    ' action
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat SubjectTypeIds and ResultTypeIds
            ' above, so change both places together.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPictureConvertorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a use with no arguments matches, and any use with parameters is declined.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The result holds only a TypeId and no value, and that type id is the subject of
            ' xlWMF, xlTIF and the other picture members.
            Dim constantResult As New Result
            constantResult.TypeId = ExcelXlPictureConvertorTypeType.Id
            accessor.result = constantResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
