' Exposes the IMEMode property of an Excel validation object to scripts as a readable and writable
' integer element. The resolver is exported through MEF as an IElementResolver and registers one
' nested action. That action's CanHandle checks the preceding result's type, and its Execute
' either reads or writes the property. The file compiles only when Excel_Bindings is not defined.
#If Not Excel_Bindings Then


Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel


<Export(GetType(IElementResolver))>
Public Class IMEModeResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        ' This is the resolver's only action; it is stored in the inherited _actions list, and
        ' without this line the resolver would carry no action at all.
        Dim action_validation_imemode = New action_validation_imemode(0)
        _actions.Add(action_validation_imemode)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IMEMode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.imemode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "imemode"
        End Get
    End Property

    Public Class action_validation_imemode
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("validation", attributes, ExcelValidationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action claims the element only when the preceding result is a validation object;
            ' any other type returns False.
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the value is read from IntegerVal, passed through
            ' ScriptUtils.UndoubleQuotes and set through a late-bound call. The accessor's result
            ' stays the previous validation result, so a chained expression continues on the same
            ' object.
            If (accessor.isSettingValue) Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim subject As Object = accessor.prev.result.Obj
                subject.IMEMode = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On read, the property is fetched late-bound and wrapped as an IntegerType
                ' result.
                Dim subject As Object = accessor.prev.result.Obj
                Dim val = subject.IMEMode

                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class

#End If
