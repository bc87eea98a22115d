' Exposes the NumStdDev value of an Excel above-average object to the script engine as a resolver
' with one action, "aboveaverage". InitializeMetadata registers that action in _actions. When an
' element is resolved, CanHandle accepts it only if the preceding element produced an
' ExcelAboveAverageType result. Execute then either reads the value into an IntegerType result or
' writes a new value onto that same subject. The previous step's result in accessor.prev is the
' only input the action reads, so that step must already be resolved.
Imports cyrevan.script.common

''' <summary>
''' The Export attribute from System.ComponentModel.Composition publishes this class under
''' IElementResolver, so a composition container can discover it without a direct reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class NumStdDevResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

' ---------------------------------------------------------
' Action: aboveaverage
' ---------------------------------------------------------
Dim numstddev_aboveaverage As action_aboveaverage_numstddev = new action_aboveaverage_numstddev(0)

' The action must be added to _actions for this resolver to offer anything to match; the metadata
' properties below only describe it.
_actions.Add(numstddev_aboveaverage)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NumStdDev"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAboveAverageType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.numstddev"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "numstddev"
        End Get
    End Property

    Public Class action_aboveaverage_numstddev
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action name, subject type id and result type id here agree with SubjectTypeIds
            ' and ResultTypeIds on the outer class.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching rests only on the previous result's TypeId, so a result of any other type,
            ' for example ExcelColorFormatType, makes this return False.
            If (accessor.prev.result.TypeId = ExcelAboveAverageType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment path: the incoming value is taken through IntegerVal and passed through
            ' ScriptUtils.UndoubleQuotes before it is stored on the subject.
            If accessor.isSettingValue Then
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim subject = accessor.prev.result.Obj
                subject.NumStdDev = newVal
                ' After a set, the result stays the previous result rather than the new number, so
                ' a chain keeps working on the same above-average object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim ret = subject.NumStdDev
                ' Read path: the raw NumStdDev value is wrapped as an IntegerType result, matching
                ' ResultTypeIds.
                accessor.result = IntegerType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
