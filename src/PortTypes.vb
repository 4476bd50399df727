''' <summary>The board firmware's port numbers, in FormatResponse's order.</summary>
Public Enum PORT_TYPE As Byte
    PORTA = 0
    PORTB = 1
    PORTC = 2
    PORTD = 3
    PORTE = 4
End Enum

''' <summary>The board firmware's bit numbers on port C.</summary>
Public Enum PORTC_BIT_TYPE As Byte
    PortC6 = 6
    PortC7 = 7
End Enum
