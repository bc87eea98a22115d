' Exposes the application-level DisplayPasteOptions flag to scripts as a Boolean that can be read
' or assigned. InitializeMetadata adds one nested action to the inherited _actions list. That
' action's CanHandle only accepts steps whose previous result is the application object, and its
' Execute reads or writes the flag there. The trailing properties report the resolver's name, its
' application subject, its Boolean result, its id and its image key.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Application.DisplayPasteOptions
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayPasteOptionsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                     Application                                    '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_application_displaypasteoptions = New action_application_displaypasteoptions(0)
        _actions.Add(action_application_displaypasteoptions)
    End Sub

    Public Class action_application_displaypasteoptions
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers under "application", from an ExcelApplicationType subject to a BooleanType
            ' result.
            MyBase.New("application", attributes, excel.ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' A step is accepted only when the element before it resolved to the application type.
            If accessor.prev.result.TypeId = excel.ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assignment: the Boolean goes through ScriptUtils.UndoubleQuotes and is then set
                ' on the application held in the previous result's Obj.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim app = accessor.prev.result.Obj
                app.DisplayPasteOptions = value
                ' The application object is kept as the result after a write, so the expression
                ' can go on from the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim app = accessor.prev.result.Obj
                Dim value = app.DisplayPasteOptions
                ' Read: the application's flag is returned wrapped with BooleanType.Result.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayPasteOptions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only the application type is listed, matching the single action's check.
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displaypasteoptions"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displaypasteoptions"
        End Get
    End Property
End Class
