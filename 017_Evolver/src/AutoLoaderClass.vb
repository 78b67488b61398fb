' Declares the door-state enum, the AL_Error event and the integer codes the command methods
' return. Positive codes mean success or a gripper answer, 0 means still waiting, and negative
' codes are failures.
Partial Public Class AutoLoaderClass

    Public Enum Door_State
        Open = 1
        Closed = 2
    End Enum

    Public Event AL_Error As AL_ErrorEventHandler

    Public Const AL_VIAL_IS_IN_GRIPPER As Integer = 10
    Public Const AL_VIAL_IS_NOT_IN_GRIPPER As Integer = 11

    ''' <summary>
    ''' CheckForError passes only positive codes, and comm_CommEvent latches the error state on any
    ''' negative one.
    ''' </summary>
    Public Const SUCCESS As Integer = 1
    Public Const WAIT_FOR_RESULT As Integer = 0
    Public Const TIME_OUT As Integer = -9

    Public Const AL_TEST_TUBE_STILL_IN_GRIPPER As Integer = -10
    Public Const AL_NO_TEST_TUBE_IN_GRIPPER As Integer = -11
    Public Const AL_DOOR_OPEN As Integer = -12
    Public Const AL_NOT_HOMED As Integer = -13
    Public Const AL_DOUBLE_LOADING As Integer = -14
    Public Const AL_VIAL_ALREADY_IN_GRIPPER As Integer = -15

    Public Const AL_Z_AXIS_ERROR As Integer = -16
    Public Const AL_Z_AXIS_ERROR_1 As Integer = -17
    Public Const AL_Z_AXIS_ERROR_2 As Integer = -18
    Public Const AL_PICK_UP_ERROR As Integer = -19
    Public Const AL_DROP_OFF_FAILED As Integer = -20
    Public Const AL_GRIPPER_FAULT As Integer = -21

    Public Const AL_NOT_CONNECTED As Integer = -22
    Public Const AL_IN_ERROR_STATE As Integer = -23

    Public Const AL_DOOR_CLOSED_ERROR As Integer = -24

End Class
