' Exposes a page-setup object's AlignMarginsHeaderFooter property to scripts as a boolean that can
' be read and assigned. The class is exported through MEF as an IElementResolver.
' InitializeMetadata registers one nested action, and the Name, SubjectTypeIds and ResultTypeIds
' properties describe what that action accepts. During evaluation, CanHandle checks that the
' previous link in the accessor chain produced a page-setup result. Execute then either writes the
' incoming value or reads the current one.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AlignMarginsHeaderFooterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing, and this is the single action added to _actions here.
        Dim action_pagesetup_alignmarginsheaderfooter As New action_pagesetup_alignmarginsheaderfooter(Nothing)
        _actions.Add(action_pagesetup_alignmarginsheaderfooter)
    End Sub
    '''<summary>pagesetup.alignmarginsheaderfooter </summary>
    Public Class action_pagesetup_alignmarginsheaderfooter
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The subject type id given to the base constructor is the same id that CanHandle
            ' compares against the previous result.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the boolean value is passed through ScriptUtils.UndoubleQuotes before
            ' it is written. The page-setup result is returned rather than the new value, so a
            ' chained access continues on the same object.
            If accessor.isSettingValue Then
                Dim peVal As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim ele = accessor.prev.result.Obj
                ele.AlignMarginsHeaderFooter = peVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If
            Dim element = accessor.prev.result.Obj
            Dim v = element.AlignMarginsHeaderFooter
            ' On read, the live property value is wrapped as a boolean result.
            accessor.result = BooleanType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AlignMarginsHeaderFooter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides a base member named Id. TypeId returns this same string, so the shared id and
    ''' the instance id always agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.alignmarginsheaderfooter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "alignmarginsheaderfooter"
        End Get
    End Property

End Class
