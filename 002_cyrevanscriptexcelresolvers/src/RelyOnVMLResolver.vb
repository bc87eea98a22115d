' Lets scripts read and write the RelyOnVML flag on two kinds of Excel object, default web options
' and web options, through one resolver exported to MEF as an IElementResolver. InitializeMetadata
' registers one nested action per subject type. Each action's CanHandle picks it when the previous
' chain element produced that type, and its Execute either assigns the flag or reads it back. Both
' actions have identical Execute bodies and differ only in the element name and subject type id
' passed to the base constructor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RelyOnVMLResolver
    Inherits AbstractExcelResolver

    'defaultweboptions.relyonvml = bool
    Public Class action_defaultweboptions_relyonvml
        Inherits ElementResolverAction
        ''' <summary>
        ''' Passes the base action the element name, the attributes, the subject type id this action
        ''' accepts and the Boolean result type id.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, _
                         ExcelDefaultWebOptionsType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous element's result is tested; scope, context and the
            ' resolver are not consulted.
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' An assignment such as defaultweboptions.relyonvml = true takes this branch. The
            ' value's Boolean text goes through ScriptUtils.UndoubleQuotes and is assigned as a
            ' String. The previous result is kept as the result, so the chain still refers to the
            ' options object.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o = accessor.prev.result.Obj
                o.RelyOnVML = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' A plain read wraps the object's current flag in a Boolean result for the next
                ' chain element.
                Dim o = accessor.prev.result.Obj
                Dim v = o.RelyOnVML
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    'weboptions.relyonvml = bool
    Public Class action_weboptions_relyonvml
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, _
                         ExcelWebOptionsType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o = accessor.prev.result.Obj
                o.RelyOnVML = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim v = o.RelyOnVML
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as zero, and no parameters are added because this action is a
        ' property access, not a call.
        Dim act_0 As New action_defaultweboptions_relyonvml(CType(0, ResolverActionAttributes))
        _actions.Add(act_0)
        Dim act_1 As New action_weboptions_relyonvml(CType(0, ResolverActionAttributes))
        _actions.Add(act_1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RelyOnVML"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined list of both subject types, matching the two actions registered in
            ' InitializeMetadata.
            Return ExcelDefaultWebOptionsType.Id & "," & ExcelWebOptionsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.relyonvml"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "relyonvml"
        End Get
    End Property

End Class
