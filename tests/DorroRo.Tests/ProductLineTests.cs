using System.Linq;
using DorroRo.Services;
using Xunit;

namespace DorroRo.Tests
{
    /// <summary>
    /// DorroRo's own rules that the program's Job rests on: the product line that Vidal_Init opens and CloseJob
    /// drops, and the lists that every search iterates (native handles read through getCount/getItem).
    /// </summary>
    public class ProductLineTests
    {
        [Fact]
        public void GetProduct_UneLigneParIdQueDisposeRetireDuCache()
        {
            var vp = ProductLine.GetProduct(ProductLineID.VIDALEXPERT_PRODUCTID);
            Assert.NotNull(vp);
            Assert.Same(vp, ProductLine.GetProduct(ProductLineID.VIDALEXPERT_PRODUCTID));
            Assert.False(string.IsNullOrEmpty(vp.Name));
            vp.Dispose();
            var nouvelle = ProductLine.GetProduct(ProductLineID.VIDALEXPERT_PRODUCTID);
            Assert.NotSame(vp, nouvelle);
            Assert.True(nouvelle.GetService<DatabaseInfoService>().GetExtractionDate().Year > 2000);
        }

        [Fact]
        public void Listes_ParcourentLesListesNatives()
        {
            var produits = ProductLine.GetProduct(ProductLineID.VIDALEXPERT_PRODUCTID).GetService<ProductService>();
            var liste = produits.SearchByName("warfarine");
            Assert.Equal(1, liste.Count);
            Assert.Equal(301, liste.Item(0).Id);
            Assert.Equal(new[] { "WARFARINE EXEMPLE 5 mg cp sécable" }, liste.Select(p => p.Name));
            Assert.Empty(produits.SearchByName("introuvable"));
        }
    }
}
