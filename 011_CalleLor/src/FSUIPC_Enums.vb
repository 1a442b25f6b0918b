''' <summary>
''' Holds the AIRCRAFT_EVENTS enumeration: engine and system failure toggles, exit and jetway
''' toggles, smoke on and off, heading bug steps, and radio frequency settings.
''' </summary>
Public Class FSUIPC_Enums

    ''' <summary>
    ''' No values are given, so the members number from 0 in order, from KEY_TOGGLE_ENGINE1_FAILURE
    ''' = 0 to KEY_SET_NAV2_FREQ = 19. Inserting or reordering members changes every later value.
    ''' </summary>
    Public Enum AIRCRAFT_EVENTS
        KEY_TOGGLE_ENGINE1_FAILURE
        KEY_TOGGLE_ENGINE2_FAILURE
        KEY_TOGGLE_ENGINE3_FAILURE
        KEY_TOGGLE_ENGINE4_FAILURE
        KEY_TOGGLE_STATIC_PORT_BLOCKAGE
        KEY_TOGGLE_PITOT_BLOCKAGE
        KEY_TOGGLE_ELECTRICAL_FAILURE
        KEY_TOGGLE_VACUUM_FAILURE
        KEY_TOGGLE_HYDRAULIC_FAILURE
        KEY_TOGGLE_TOTAL_BRAKE_FAILURE
        KEY_TOGGLE_AIRCRAFT_EXIT
        KEY_TOGGLE_JETWAY
        KEY_SMOKE_ON
        KEY_SMOKE_OFF
        KEY_HEADING_BUG_INC
        KEY_HEADING_BUG_DEC
        KEY_SET_COM1_FREQ
        KEY_SET_COM2_FREQ
        KEY_SET_NAV1_FREQ
        KEY_SET_NAV2_FREQ
    End Enum

End Class
