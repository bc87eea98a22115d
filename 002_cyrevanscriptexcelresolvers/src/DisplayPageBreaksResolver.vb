' Gives scripts Boolean read and write access to a worksheet's DisplayPageBreaks setting. The
' MEF-exported resolver registers a single nested action in InitializeMetadata. That action
' handles a step only when the previous element resolved to a worksheet, then writes or reads the
' flag on the object carried in the previous result. The descriptive properties name the worksheet
' type as the only subject and Boolean as the result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Worksheet.DisplayPageBreaks
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayPageBreaksResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                     WORKSHEET                                      '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_worksheet_displaypagebreaks = New action_worksheet_displaypagebreaks(0)
        _actions.Add(action_worksheet_displaypagebreaks)
    End Sub

    Public Class action_worksheet_displaypagebreaks
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Element name "worksheet". Takes an ExcelWorksheetType subject and yields a
            ' BooleanType result.
            MyBase.New("worksheet", attributes, excel.ExcelWorksheetType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of any other type id, for example an application, is rejected
            ' here.
            If accessor.prev.result.TypeId = excel.ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' When a value is assigned, it passes through ScriptUtils.UndoubleQuotes before
                ' reaching the worksheet (held in the local named app) from the previous result.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim app = accessor.prev.result.Obj
                app.DisplayPageBreaks = value
                ' The worksheet, not the Boolean, becomes the result of a write, so any later step
                ' applies to that same sheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim app = accessor.prev.result.Obj
                Dim value = app.DisplayPageBreaks
                ' On a read, the sheet's current setting is wrapped as a Boolean result. Setting
                ' resolved tells the caller the step is done.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayPageBreaks"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' One subject type only. It matches the type id that CanHandle checks.
            Return ExcelWorksheetType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displaypagebreaks"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displaypagebreaks"
        End Get
    End Property
End Class
