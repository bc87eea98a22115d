' Reads or sets the boolean OmittedCells option on Excel error-checking options. One action is
' registered for that single subject. Its Execute branches on accessor.isSettingValue. On a set it
' writes the script value to the object and passes the previous result through. On a read it
' returns a boolean result. Both directions go through late binding on the options object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class OmittedCellsResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OmittedCells"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Dim id As String = ""
            id += ExcelErrorCheckingOptionsType.Id
            Return id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.omittedcells"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "omittedcells"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        'errorcheckingoptions-(omittedcells)
        Dim action_errorcheckingoptions_omittedcells As New action_errorcheckingoptions_omittedcells(ResolverActionAttributes.None)

        _actions.Add(action_errorcheckingoptions_omittedcells)

    End Sub

#Region "RESOLVER ACTIONS"

    'errorcheckingoptions-(omittedcells)
    Public Class action_errorcheckingoptions_omittedcells
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Applies only when the previous element resolved to error-checking options.
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Assignment path: the script is setting the option rather than reading it.
            If accessor.isSettingValue Then
                ' CStr of the boolean gives its text form, "True" or "False", and UndoubleQuotes
                ' is then applied to that text before it is assigned.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))

                Dim prevObj As Object = accessor.prev.result.Obj

                ' A String is assigned late-bound, so turning the text back into the option's own
                ' type happens at run time on the target object.
                prevObj.OmittedCells = value

                ' After a set, the result stays the options object itself, so a following element
                ' still sees the error-checking options type.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj As Object = accessor.prev.result.Obj

                Dim ret As Object = prevObj.OmittedCells

                ' A read returns the raw value wrapped as a boolean result.
                accessor.result = BooleanType.Result(ret)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

#End Region

End Class
