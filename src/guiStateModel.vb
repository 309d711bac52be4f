Friend Class guiStateModel

    '/*	-----------------------------------------
    '*	Class Name: guiStateModel
    '*
    '* 	Concrete class description
    '*	Notes: This model enables and disables all gui items depending upon state
    '*  allowing for enabling and disabling and enforcing of sate transistion contraint
    '*	End Notes 
    '*	--------------------------------------------- */


    Private Const debugOnly As Boolean = False

    Private myForm As Form2

    ''' <summary>
    ''' Paused only has meaning while myRunning is True. Every enable check below pairs them that
    ''' way.
    ''' </summary>
    Private myRunning As Boolean    'state a or b/  state actions
    Private myPaused As Boolean     'might not need this     
    Private myopenProject As Boolean
    Private myCompiled As Boolean
    Private myDefaultScriptSelected As Boolean
    Private myDefaultScriptEmpty As Boolean

    Private Function stateContract() As Boolean

        'true statement

        '1.Pause and Running true when project open

        '2. Running is true when stepping and false when stopped  
        '3. only record has a pause state
        stateContract = True
    End Function

    Public WriteOnly Property DefaultScriptSelected() As Boolean
        Set(ByVal Value As Boolean)
            myDefaultScriptSelected = Value
        End Set
    End Property

    Public WriteOnly Property DefaultScriptEmpty() As Boolean
        Set(ByVal Value As Boolean)
            myDefaultScriptEmpty = Value
        End Set
    End Property
    Public WriteOnly Property openProject() As Boolean
        Set(ByVal Value As Boolean)

            myopenProject = Value

        End Set
    End Property

    Public WriteOnly Property compiled() As Boolean
        Set(ByVal Value As Boolean)
            myCompiled = Value
        End Set
    End Property

    ''' <summary>
    ''' This is an ordinary Sub, not New, so it must be called before use. Until then myForm is
    ''' Nothing, and every flag is False, including myCompiled.
    ''' </summary>
    Public Sub constructor(ByRef f As Form2)
        myForm = f
        myRunning = False
        myopenProject = False
        myPaused = False
        myDefaultScriptSelected = True
        myDefaultScriptEmpty = True
        myCompiled = True
    End Sub

    Public Property Running() As Boolean
        Get
            Running = myRunning
        End Get
        Set(ByVal Value As Boolean)
            myRunning = Value
        End Set
    End Property

    Public Property Paused() As Boolean
        Get
            Paused = myPaused
        End Get
        Set(ByVal Value As Boolean)
            myPaused = Value
        End Set
    End Property

    Private Function enableRecord() As Boolean

        Dim debugstate As Boolean = False

        ' debugstate is always False, so Record is never enabled.
        enableRecord = enableRun() And debugstate


    End Function

    ''' <summary>
    ''' Run is allowed from idle, or to resume when paused. Step uses the same condition.
    ''' </summary>
    Private Function enableRun() As Boolean

        'state is enabled if
        'IsRunning = False and project is open or
        'if debug is active and this state has recorded

		          
        enableRun = myopenProject and myCompiled and (not myRunning or (myRunning and myPaused))
               
        

    End Function

    ''' <summary>
    ''' This is the exact opposite of Run's running branch, so Run and Pause are never both enabled.
    ''' </summary>
    Private Function enablePause() As Boolean

        enablePause = myopenProject and myCompiled and myRunning and not myPaused
        

    End Function

    Private Function enableStep() As Boolean

        'state is enabled if
        'IsRunning = False and project is open or
        'if debug is active and this state has recorded


        enableStep = myopenProject and myCompiled and (not myRunning or (myRunning and myPaused))
        

    End Function

    ''' <summary>
    ''' Unlike Step, this needs a paused run and cannot start from idle.
    ''' </summary>
    Private Function enableStepOver() As Boolean

        enableStepOver = myopenProject and myCompiled and myRunning and myPaused
        

    End Function

    ''' <summary>
    ''' End is available while running, whether paused or not.
    ''' </summary>
    Private Function enableEnd() As Boolean

        enableEnd = myopenProject and myCompiled and myRunning
        
    End Function

    ''' <summary>
    ''' This check, the other XML checks, Save and New all end in And False, so they stay disabled
    ''' in every state.
    ''' </summary>
    Private Function enableXMLRemove() As Boolean

        enableXMLRemove = myopenProject and not myDefaultScriptSelected and not myRunning and false

    End Function

    Private Function enableXMLSave() As Boolean

        enableXMLSave = myopenProject and myDefaultScriptSelected and not myDefaultScriptEmpty and not myRunning and false

    End Function

    Private Function enableXMLImport() As Boolean

        enableXMLImport = myopenProject and not myRunning and false


    End Function

    Private Function enableSave() As Boolean

        enableSave = myopenProject and not myRunning and false

    End Function

    Private Function enableFileOpen() As Boolean

        ' Open and Close never agree: Open needs no project, and Close needs an open project that
        ' is not running.
        enableFileOpen = Not (myopenProject)

    End Function

    Private Function enableFileNew() As Boolean

        'if a project is not running then you can process a new project
        enableFileNew = Not (myopenProject) and false

    End Function

    Private Function enableFileClose() As Boolean

        'if a project is open and the project Is not running 
        enableFileClose = myopenProject and not myRunning

    End Function

    Public Sub doEnables()
        myForm.Open.Enabled = enableFileOpen()
        myForm.Play.Enabled = enableRun()
        myForm.Pause.Enabled = enablePause()
        myForm.StopRun.Enabled = enableEnd()
        myForm.StepInto.Enabled = enableStep()
        myForm.StepOver.Enabled = enableStepOver()
        myForm.StepOut.Enabled = enableStepOver()
    End Sub

End Class
