' Exposes the LoadPictures property of a default-web-options object to the script engine through a
' resolver that the composition container finds by its IElementResolver export. InitializeMetadata
' registers a single action. The engine asks that action's CanHandle whether the previous step's
' result is a default-web-options object, then calls Execute. Execute either writes the property
' or reads it and wraps it with BooleanType.Result. The accessor carries the subject in
' prev.result and receives the outcome in result and resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LoadPicturesResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing, so the action is known only by its key and by its
        ' subject and result type ids.
        Dim actionDefaultweboptions = New action_defaultweboptions_loadpictures(Nothing)
        _actions.Add(actionDefaultweboptions)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            return "LoadPictures"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDefaultWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            return "excel.loadpictures"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            return Id
        End Get
    End Property

    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "loadpictures"
        End Get
    End Property

    
    Class action_defaultweboptions_loadpictures
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            ' The match is on the exact type id of the preceding result, so a subject of any other
            ' type leaves this action unused.
            If (accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' In assignment mode the value comes from BooleanVal and goes through
                ' UndoubleQuotes. It is held as a String and then assigned to the subject's
                ' LoadPictures property.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim apply = accessor.prev.result.Obj
                apply.LoadPictures = str

                ' After a write the accessor's result stays the subject object, not the value that
                ' was assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                Dim value = apply.LoadPictures


                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

End Class
