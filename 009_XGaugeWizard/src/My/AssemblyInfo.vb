' The tests drive the wizard's forms through their Friend controls.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("XGaugeWizard.Tests")>
