/*
 * Command that applies a collection change to an OLAP view model by finding the item collection
 * for the change's pivot part and passing both to ModifyCollections.
 */
using Infragistics.ComponentModel;
using Infragistics.Collections;
using Infragistics.Olap;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Grids
{
    public class PivotChangedCommand : CommandBase
    {
        public override bool CanExecute(object parameter)
        {
            return true;
        }

        public override void Execute(object parameter)
        {
            var target = parameter as IOlapViewModel;
            // The resolved parameter takes priority; the info is read from the source element only
            // when that parameter is not a ModifyCollectionInfo.
            var modifyCollectionInfo = this.CommandSource.ParameterResolved as ModifyCollectionInfo ?? PivotCollectionModifier.GetCollectionInfo(this.CommandSource.SourceElement);

            var collection = target.GetItemCollection(modifyCollectionInfo.PivotPartType);

            target.ModifyCollections(modifyCollectionInfo, collection);


            base.Execute(parameter);
        }
    }
}
