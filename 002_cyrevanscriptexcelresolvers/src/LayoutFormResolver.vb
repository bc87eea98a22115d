' Exposes a LayoutForm member to scripts for cube-field and pivot-field subjects, reading it as an
' ExcelXlLayoutFormTypeType result or assigning it from a script value. The Export attribute lets
' MEF composition discover the resolver as an IElementResolver. InitializeMetadata then fills
' _actions with one action per subject type. When a script step follows an earlier element, each
' action's CanHandle checks the type id of that earlier result, and Execute reads or writes the
' property on the object it wraps.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice

<Export(GetType(IElementResolver))>
Public Class LayoutFormResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Runs when the preceding step produced a cube field; the base constructor records the
    ''' cubefield tag, the subject type id and the result type id.
    ''' </summary>
    Public Class action_cubefield_layoutform
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, ExcelXlLayoutFormTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result decides; resolver, scope and context
            ' are not consulted, and any other subject returns False.
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment path: the incoming AnyVal goes through UndoubleQuotes and is stored on
            ' the wrapped object. The result stays the previous result, so a chain continues on
            ' the same field rather than on the assigned value.
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.LayoutForm = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                ' The read path wraps the raw property value in the layout-form type, so later
                ' steps resolve members against that type.
                Dim val = obj.LayoutForm
                accessor.result = ExcelXlLayoutFormTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read and write logic as the cube-field action, chosen when the previous result is a
    ''' pivot field; being a separate class lets it register its own subject type id.
    ''' </summary>
    Public Class action_pivotfield_layoutform
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelXlLayoutFormTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.LayoutForm = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.LayoutForm
                accessor.result = ExcelXlLayoutFormTypeType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        ' Both actions get Nothing for attributes, and each checks a different subject type id, so
        ' a given previous result is accepted by at most one of them.
        Dim action_cubefield_layoutform = New action_cubefield_layoutform(Nothing)
        _actions.Add(action_cubefield_layoutform)

        Dim action_pivotfield_layoutform = New action_pivotfield_layoutform(Nothing)
        _actions.Add(action_pivotfield_layoutform)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LayoutForm"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-joined list of subject ids, the cube-field id then the pivot-field id,
            ' matching the two actions registered in InitializeMetadata.
            Return ExcelCubeFieldType.Id & "," & ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlLayoutFormTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared and Shadows, so the resolver's id can be read without an instance; TypeId returns the
    ''' same string.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.layoutform"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "layoutform"
        End Get
    End Property
End Class
