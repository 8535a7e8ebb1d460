Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Strings
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PrivaVio.Audio.MP3.Strings", GetType(Strings).Assembly)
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
        
        Friend ReadOnly Property strSongInfoAndPlay() As String
            Get
                Return ResourceManager.GetString("strSongInfoAndPlay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strLockTag() As String
            Get
                Return ResourceManager.GetString("strLockTag", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strULockTag() As String
            Get
                Return ResourceManager.GetString("strULockTag", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strSFTagAnzeige() As String
            Get
                Return ResourceManager.GetString("strSFTagAnzeige", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property srtRegCompl() As String
            Get
                Return ResourceManager.GetString("srtRegCompl", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strRegWrong() As String
            Get
                Return ResourceManager.GetString("strRegWrong", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strRegLeereFelder() As String
            Get
                Return ResourceManager.GetString("strRegLeereFelder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strCheat() As String
            Get
                Return ResourceManager.GetString("strCheat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strTagResult() As String
            Get
                Return ResourceManager.GetString("strTagResult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strTagStopped() As String
            Get
                Return ResourceManager.GetString("strTagStopped", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strTagComplete() As String
            Get
                Return ResourceManager.GetString("strTagComplete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strSelectSFForTagging() As String
            Get
                Return ResourceManager.GetString("strSelectSFForTagging", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strMultTag() As String
            Get
                Return ResourceManager.GetString("strMultTag", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strEmptyBasket() As String
            Get
                Return ResourceManager.GetString("strEmptyBasket", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strKeepFrame() As String
            Get
                Return ResourceManager.GetString("strKeepFrame", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strUpdateFrame() As String
            Get
                Return ResourceManager.GetString("strUpdateFrame", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strDeleteFrame() As String
            Get
                Return ResourceManager.GetString("strDeleteFrame", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strNoHelp() As String
            Get
                Return ResourceManager.GetString("strNoHelp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strInfo() As String
            Get
                Return ResourceManager.GetString("strInfo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strInfoTag() As String
            Get
                Return ResourceManager.GetString("strInfoTag", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strFV() As String
            Get
                Return ResourceManager.GetString("strFV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strFrV() As String
            Get
                Return ResourceManager.GetString("strFrV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strVFieldEmpty() As String
            Get
                Return ResourceManager.GetString("strVFieldEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StrUniqueFrameHint() As String
            Get
                Return ResourceManager.GetString("StrUniqueFrameHint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property strUpdateFramewithCData() As String
            Get
                Return ResourceManager.GetString("strUpdateFramewithCData", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
