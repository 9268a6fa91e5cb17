' Stand-in for the outside TELTANOR framework (TELTANORSystem.ConstantsAndStructures): the enums
' and structures that JALRINO's forms and designers name. It is not the framework itself.
Namespace TELTANORSystem.ConstantsAndStructures

    Public Class TELTANOREnumerations

        ''' <summary>
        ''' The forms name each mode in many ways; every name of one mode has the same value, so a
        ''' mode set under one name is read under another. Inspect = 0 and Change = 1.
        ''' </summary>
        Public Enum DATA_FORM_MODE
            Inspect = 0
            INSPECTION_MODE = 0
            VIEW_MODE = 0
            ViewMode = 0
            DFM_INQ = 0
            DFM_INQUIRY = 0
            DFM_INSPECT = 0
            ModeInspect = 0
            DATA_INSPECT = 0
            DATAMODEINSPECT = 0
            Change = 1
            EDIT = 1
            EDIT_MODE = 1
            UPDATE_MODE = 1
            UpdateMode = 1
            MODIFICATION_MODE = 1
            FORM_MODE_UPDATING = 1
            CHANGE_MODE = 1
            DFM_CHG = 1
            DFM_CHANGE = 1
            DATA_CHANGE = 1
            MODEEDIT = 1
            ModeChange = 1
            DATAMODECHANGE = 1
            DataCorrection = 1
            Add = 2
            ADD_MODE = 2
            CreateMode = 2
            DFM_ADD = 2
            ModeAdd = 2
            DATA_ADD = 2
            DATAMODEADD = 2
            DataDeletion = 3
        End Enum

        Public Enum TELTANORStatusStripMode
            SSMODE_MDIFORM
            [Double]
            Value
        End Enum

        Public Enum TELTANORCaptionlabelPosition
            Left
            qrAboveRight
            ConfigurationDefaultFromDatabase
        End Enum

        Public Enum TELTANORControlGrowToFitSpecs
            None
            qrNoGrowToFit
        End Enum

        Public Enum TELTANORTextSpec
            None
            Normal
            Numeric
            qrAny
        End Enum

        Public Enum TELTANORDateOnErrorSpecs
            qrNullDate
        End Enum

        Public Enum TELTANORDateTimeFormat
            qrShortdate
        End Enum

        Public Enum TELTANORDatePickerStyle
            qrDatePicker
        End Enum
    End Class

    Public Class TELTANORDataStructures

        Public Structure ServerTaskInfo
            Public Task_App As String
            Public Task_Module As String
            Public Task_Task As String
        End Structure

        ''' <summary>A command for the application server: the task, the command codes and the data.</summary>
        Public Class ServerCommandInfo
            Public ReadOnly TaskInfo As ServerTaskInfo
            Public ReadOnly Command As String
            Public ReadOnly SubCommand As String
            Public ReadOnly Status As String
            Public ReadOnly Flag As String
            Public ReadOnly Data As String
            Public ReadOnly RecordSize As Integer
            Public ReadOnly RecordCount As Integer

            Public Sub New(taskInfo As ServerTaskInfo, command As String, subCommand As String, status As String, flag As String, data As String,
                           Optional extra1 As String = "", Optional extra2 As String = "", Optional recordSize As Integer = 0, Optional recordCount As Integer = 0)
                Me.TaskInfo = taskInfo
                Me.Command = command
                Me.SubCommand = subCommand
                Me.Status = status
                Me.Flag = flag
                Me.Data = data
                Me.RecordSize = recordSize
                Me.RecordCount = recordCount
            End Sub
        End Class
    End Class
End Namespace
