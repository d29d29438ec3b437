Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FunctionDrawer.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property CMHint() As String
            Get
                Return ResourceManager.GetString("CMHint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CoordinatesTooBig() As String
            Get
                Return ResourceManager.GetString("CoordinatesTooBig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DDForPaste() As String
            Get
                Return ResourceManager.GetString("DDForPaste", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Description() As String
            Get
                Return ResourceManager.GetString("Description", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DomainsInfo() As String
            Get
                Return ResourceManager.GetString("DomainsInfo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExportAsPNG() As String
            Get
                Return ResourceManager.GetString("ExportAsPNG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FErrorPosition() As String
            Get
                Return ResourceManager.GetString("FErrorPosition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property KnownFunctions() As String
            Get
                Return ResourceManager.GetString("KnownFunctions", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoInternet() As String
            Get
                Return ResourceManager.GetString("NoInternet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParsingError() As String
            Get
                Return ResourceManager.GetString("ParsingError", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PNGImageFile() As String
            Get
                Return ResourceManager.GetString("PNGImageFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PropertiesOf() As String
            Get
                Return ResourceManager.GetString("PropertiesOf", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StandardTabText() As String
            Get
                Return ResourceManager.GetString("StandardTabText", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StdSets() As String
            Get
                Return ResourceManager.GetString("StdSets", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UpdateArgs() As String
            Get
                Return ResourceManager.GetString("UpdateArgs", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
