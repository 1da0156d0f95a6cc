/*
 * Form elements a script can place: buttons, inputs, pickers, labels and line breaks.
 */
namespace BICoreModels
{
    public enum ScriptControlType
    {
        Button,
        Checkbox,
        DatePicker,
        Label,
        LineBreak,
        SelectMenu,
        TextInput
    }
}
