' Lets scripts read the SelectedSheets of an Excel window and returns them as a sheets-typed
' result. Unlike the other resolvers here, this one derives from AbstractExcelCollectionResolver.
' The exported class registers one action, and its getters report the name and type ids pairing a
' window subject with a sheets result. CanHandle accepts a step that follows a window. Execute
' reads the member and wraps it with ExcelSheetsType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SelectedSheetsResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' window.SelectedSheets
        _actions.Add(New action_window_selectedsheets(ResolverActionAttributes.none))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SelectedSheets"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Reporting ExcelSheetsType here, instead of a plain object type, lets the engine
            ' match the next step against resolvers whose subject is a sheets collection.
            Return ExcelSheetsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.selectedsheets"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "selectedsheets"
        End Get
    End Property

    Public Class action_window_selectedsheets
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelSheetsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The step is accepted only when the previous result's type id is the window type.
            If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Execute reads the member unconditionally, without checking arguments or
            ' isSettingValue, and marks the accessor resolved every time.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.SelectedSheets
            accessor.result = ExcelSheetsType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
