/*
 * Bindable row describing one package's progress in the UI: action type, description, package id,
 * status and progress value.
 */
using Prism.Mvvm;

namespace Wix.Common.UI
{
    public class ProgressEntry : BindableBase
    {
        private ActionType _actionType;
        private string _description;
        private string _packageId;
        private string _status;
        private int _progress;

        public ProgressEntry()
        {
        }

        public int Progress
        {
            get => _progress;
            // SetProperty stores the value and raises PropertyChanged only when it differs, so
            // bound views refresh only on real changes.
            set => SetProperty(ref _progress, value);
        }

        public ActionType ActionType
        {
            get => _actionType;
            set => SetProperty(ref _actionType, value);
        }

        public string Description
        {
            get => _description;
            set => SetProperty(ref _description, value);
        }

        public string PackageId
        {
            get => _packageId;
            set => SetProperty(ref _packageId, value);
        }

        public string Status
        {
            get => _status;
            set => SetProperty(ref _status, value);
        }
    }
}
