' Gives scripts read and write access to the CheckIfOfficeIsHTMLEditor flag of Excel's default web
' options object. The resolver is exported for MEF discovery and registers one parameterless
' action. CanHandle accepts that action only after an element that evaluated to a default web
' options object. Execute then either assigns the flag or reads it, depending on the accessor's
' state.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CheckIfOfficeIsHTMLEditorResolver
    Inherits AbstractExcelResolver

#Region "Resolver Definition"

    ''' <summary>
    ''' No parameters are added, so the action relies on the accessor's assignment state rather than
    ''' on arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_defaultweboptions_checkifofficeishtmleditor(0)
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CheckIfOfficeIsHTMLEditor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelDefaultWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.checkifofficeishtmleditor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CheckIfOfficeIsHTMLEditorResolver.Id
        End Get
    End Property

#End Region

#Region "Resolution"

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "checkifofficeishtmleditor"
        End Get
    End Property

    Public Class action_defaultweboptions_checkifofficeishtmleditor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base call records the label defaultweboptions together with the subject and
            ' result type ids that describe what this action consumes and produces.
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.Result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' When assigning, the value's boolean form is passed through UndoubleQuotes and
            ' stored. The result remains the web options object so the next element can reuse it.
            If accessor.isSettingValue Then
                Dim param0 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.Result.Obj
                subject.CheckIfOfficeIsHTMLEditor = param0
                accessor.Result = accessor.prev.Result
                accessor.Resolved = True
            Else
                Dim subject = accessor.prev.Result.Obj
                Dim value = subject.CheckIfOfficeIsHTMLEditor
                ' Reads return the flag wrapped as a boolean result, matching the resolver's
                ' ResultTypeIds.
                accessor.Result = BooleanType.Result(value)
                accessor.Resolved = True
            End If
            Return accessor.Result
        End Function
    End Class

#End Region

End Class
