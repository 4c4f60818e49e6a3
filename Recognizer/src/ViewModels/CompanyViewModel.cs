/*
 * Copies a company's id and name into a mutable view model; passing a null company throws during
 * construction.
 */
using Recognizer.Models;

namespace Recognizer.ViewModels
{
    public class CompanyViewModel
    {
        public CompanyViewModel(Company company)
        {
            Id = company.Id;
            Name = company.Name;
        }

        public string Id { get; set; }

        public string Name { get; set; }
    }
}
