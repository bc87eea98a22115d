' Lets scripts read and assign the BevelTopInset number of an Excel 3D format object. The resolver
' is picked up through its MEF export and registers a single action whose subject is the 3D format
' type and whose result is Double. Each evaluation first passes CanHandle, which looks only at the
' previous element's result type. Execute then either writes the script value onto that result's
' object or reads the property back.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BevelTopInsetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        'threedformat
        Dim action_threedformat_beveltopinset = New action_threedformat_beveltopinset(0)
        ' One action is registered, so the resolver's subject and result type ids must stay in
        ' step with the ids passed to this action's constructor.
        _actions.Add(action_threedformat_beveltopinset)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BevelTopInset"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.beveltopinset"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "beveltopinset"
        End Get
    End Property


    Class action_threedformat_beveltopinset
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The receiver must be the previous element's result; any other type id returns False,
            ' and this action is skipped.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The property is assigned the Double itself, so the current culture plays no
                ' part.
                Dim param = accessor.value.DoubleVal
                Dim owner = accessor.prev.result.Obj
                owner.BevelTopInset = param
                ' An assignment yields the previous result unchanged, the 3D format wrapper, not
                ' the number that was stored.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim owner = accessor.prev.result.Obj
                Dim result = owner.BevelTopInset
                ' A read wraps the property value as a Double result, matching the declared
                ' ResultTypeIds.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
