' Maps the Installed property of an Excel add-in object to a script Boolean that can be read or
' set. One action, registered in InitializeMetadata, accepts a step only when the previous result
' carries the add-in type id. Its Execute either assigns the property or reads it, in both cases
' late-bound on the underlying object. The other properties supply the name, the subject and
' result type ids, and the lookup id.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' Converter = Installed
''' Result = Boolean
''' Type ID = excel.installed
<Export(GetType(IElementResolver))> _
Public Class InstalledResolver
    Inherits AbstractExcelResolver

#Region "Constants"
    ''' <summary>
    ''' The value 0 is handed to the single action's constructor.
    ''' </summary>
    Const ATTRS_ACTION_ADDIN_INSTALLED As ResolverActionAttributes = 0
#End Region

#Region "Overrides"
    Protected Overrides Sub InitializeMetadata()
        Dim Action1 As New action_addin_installed(ATTRS_ACTION_ADDIN_INSTALLED)
        Me._actions.Add(Action1)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Installed"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAddInType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.installed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so the instance and static lookups both give excel.installed.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "installed"
        End Get
    End Property

#End Region

    Public Class action_addin_installed
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("addin", attributes, ExcelAddInType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The previous result's type id alone decides whether this action runs.
            If accessor.prev.result.TypeId = ExcelAddInType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean is first turned into text by CStr, so True becomes "True". That text
                ' then goes through ScriptUtils.UndoubleQuotes, and the late-bound assignment
                ' receives a string rather than a Boolean.
                Dim v = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim instance = accessor.prev.result.Obj
                instance.Installed = v
                ' A set leaves the add-in value as the step's result instead of the flag just
                ' written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim instance = accessor.prev.result.Obj
                Dim resultObj = instance.Installed
                ' A get wraps whatever the property returns with BooleanType.Result.
                accessor.result = BooleanType.Result(resultObj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
