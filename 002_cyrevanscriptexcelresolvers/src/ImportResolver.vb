' Backs the Import script element for two Excel objects, a sound note and an XML map, by
' registering one action per subject type. Each action's CanHandle compares the previous result's
' TypeId with its own subject type. The sound-note action takes a filename and returns a generic
' object. The XML-map action takes a URL and an optional Overwrite argument and returns an
' XlXmlImportResult element. The file compiles only when Excel_Bindings is undefined.
#If Not Excel_Bindings Then


Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel


<Export(GetType(IElementResolver))>
Public Class ImportResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        Dim action_soundnote_import = New action_soundnote_import(0)
        Dim action_soundnote_import_param1 As New ElementResolverParameter("Filename", StringType.Id)
        action_soundnote_import.Add(action_soundnote_import_param1)
        _actions.Add(action_soundnote_import)

        Dim action_xmlmap_import = New action_xmlmap_import(0)
        Dim action_xmlmap_import_param1 As New ElementResolverParameter("Url", StringType.Id)
        action_xmlmap_import.Add(action_xmlmap_import_param1)
        ' Overwrite is declared here, but Execute passes it only when the call carries two
        ' parameters, so in practice it is optional.
        Dim action_xmlmap_import_param2 As New ElementResolverParameter("Overwrite", ObjectType.Id)
        action_xmlmap_import.Add(action_xmlmap_import_param2)
        _actions.Add(action_xmlmap_import)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Import"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two ids are joined with a comma so that one resolver advertises both subject
            ' types. ResultTypeIds follows the same pattern for the two result types.
            Return ExcelSoundNoteType.Id & "," & ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id & "," & ExcelXlXmlImportResultType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.import"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "import"
        End Get
    End Property

    Public Class action_soundnote_import
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("soundnote", attributes, ExcelSoundNoteType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSoundNoteType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj

            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' This is a late-bound call on the sound note, and whatever it returns is wrapped as a
            ' plain ObjectType result.
            Dim result = subject.Import(param1)

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
    Public Class action_xmlmap_import
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("xmlmap", attributes, ExcelXmlMapType.Id, ExcelXlXmlImportResultType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The one-argument form is checked first. If the call carries neither one nor two
            ' parameters, neither branch runs, resolved is not set here, and the accessor's
            ' existing result is returned unchanged.
            If accessor.Has1Params Then
                Dim subject As Object = accessor.prev.result.Obj

                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim result = subject.Import(param1)

                accessor.result = ExcelXlXmlImportResultType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject As Object = accessor.prev.result.Obj

                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' The two-argument form passes the parsed Overwrite value as the second argument
                ' of the late-bound Import call.
                Dim result = subject.Import(param1, param2)

                accessor.result = ExcelXlXmlImportResultType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

#End If
